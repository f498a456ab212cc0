Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for one defensive combination across vPozicProtivnik20, 30, 13, 15, 12 and 27, linking
    ''' rows through shared cells. Each named cell must be free, meaning f2.fAdvantage_prize_4Z
    ''' returns False for it. On success it stores the move in vPozicIgrok, sets vFlag3 to 1 and
    ''' returns; otherwise it changes neither. The tables and their counts are only read, never
    ''' written.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_12_Plus_11B_22_Plus_22_24Z_Plus_11B_34Z_11_Plus_12_11_13Z_Plus_11_23Z_Plus_13Z_23Z()

        ' Outer scan over vPozicProtivnik20; each row's column-0 cell is the candidate move. A
        ' count of 0 runs no pass and leaves vPozicIgrok and vFlag3 as they were.
        For I3 = 0 To vNumPozicProtivnik20 - 1
            'Основные данные
            Const VKatIndex1 = 0
            ' Column 1 of the outer row. Its cell goes to VKat2Tx and is the only cell of that row
            ' passed to f2.fAdvantage_prize_4Z. If it reports a prize, the whole pass is skipped
            ' before any other table is read.
            Const VKatIndex2 = 1
            ' Column 2 of vPozicProtivnik20 is never read. The numbers in these names count the
            ' values read, not the columns, so VKatIndex3 is column 3.
            Const VKatIndex3 = 3
            ' Column 4 of the outer row, read into VKat4Tx. Like the other index constants, it
            ' only picks the column. Changing it changes what VKat4Tx holds for every outer row.
            Const VKatIndex4 = 4
            ' Column 5 of the outer row, read into VKat5. With VKatIndex1 to VKatIndex5 the outer
            ' read takes columns 0, 1, 3, 4 and 5, the same layout the later vPozicProtivnik20
            ' reads use.
            Const VKatIndex5 = 5
            'Всё остальное
            Dim VKat1, VKat4, VKat7, VKat11 As Integer
            ' In VB a local declared inside a loop body without an initializer keeps its value
            ' from the previous pass. Each FlagN is therefore set to 0 right before its chain;
            ' without those resets, a 1 left over from an earlier row would let a chain run on
            ' stale cell values.
            Dim Flag1, Flag2, Flag3 As Integer
            ' In VB a Dim list that ends in one As clause gives every name in it that type, so all
            ' these flags are Integer and start at 0 on the first pass. Flag1 to Flag3 mark the
            ' links for the vPozicProtivnik13 row and the two vPozicProtivnik15 rows. Flag4 to
            ' Flag6 mark the links for the second vPozicProtivnik20 row, the first
            ' vPozicProtivnik27 row, and the second vPozicProtivnik27 row against the
            ' vPozicProtivnik12 row.
            Dim Flag4, Flag5, Flag6 As Integer
            ' Flag7 marks a cell shared between the two vPozicProtivnik27 rows. Flag8 marks that
            ' the second vPozicProtivnik27 row starts at column 6 or 7 of the second
            ' vPozicProtivnik15 row. Flag9 marks the final link back to the first
            ' vPozicProtivnik27 row. Each flag is 1 only after a test in its own chain matched on
            ' the current row.
            Dim Flag7, Flag8, Flag9 As Integer
            ' VKat1Tx and VKat2Tx hold columns 0 and 1 of the outer vPozicProtivnik20 row for the
            ' whole pass. VKat1Tx is compared at the first two levels and becomes the stored move,
            ' and no inner level assigns it, so the outer row survives every deeper scan.
            Dim VKat1Tx, VKat2Tx As Integer
            ' VKat3Tx and VKat4Tx take columns 3 and 4 of the outer row, through VKatIndex3 and
            ' VKatIndex4.
            Dim VKat3Tx, VKat4Tx As Integer
            ' VKat5 takes column 5 of the outer row. Unlike VKat1, it is never reused as a scan
            ' cell, so it keeps the outer row's value for the whole pass.
            Dim VKat5 As Integer
            ' The Tx0 locals hold the matched vPozicProtivnik13 row by column. VKat1Tx0 is column
            ' 0, VKat4Tx0 column 3, VKat7Tx0 column 4, VKat11Tx0 column 5, VKat16Tx0 column 8 and
            ' VKat19Tx0 column 9.
            Dim VKat1Tx0, VKat4Tx0, VKat7Tx0 As Integer
            ' VKat16Tx0 and VKat19Tx0 are the two vPozicProtivnik13 cells passed to the prize
            ' check. A prize on either drops that vPozicProtivnik13 row before its link cells are
            ' sorted.
            Dim VKat11Tx0, VKat16Tx0, VKat19Tx0 As Integer
            ' VKat14Tx, VKat15Tx and VKat17Tx are the three link cells of the vPozicProtivnik13
            ' row other than the one equal to VKat1Tx. They are split later: one starts the first
            ' vPozicProtivnik15 row, one the second, and the last becomes VKat14Tx3.
            Dim VKat14Tx As Integer
            Dim VKat15Tx As Integer
            Dim VKat17Tx As Integer
            ' The Tx8 locals hold the first vPozicProtivnik15 row: columns 0, 1, 2, 6, 7 and 3, in
            ' the order the names appear. VKat4Tx8 and VKat7Tx8 later pick the first
            ' vPozicProtivnik27 row. VKat22Tx8 is the column-3 value that several later rows must
            ' avoid.
            Dim VKat1Tx8, VKat4Tx8, VKat7Tx8 As Integer
            Dim VKat16Tx8, VKat19Tx8, VKat22Tx8 As Integer
            ' VKat1Tx2 and VKat4Tx2 are the two vPozicProtivnik13 link cells left after the first
            ' vPozicProtivnik15 row claims one of VKat14Tx, VKat15Tx and VKat17Tx. The second
            ' vPozicProtivnik15 row must start at one of them.
            Dim VKat1Tx2, VKat4Tx2 As Integer
            ' The Tx1 locals hold the second vPozicProtivnik15 row, with the same column mapping
            ' as the Tx8 set. Column 3 goes to VKat22Tx1, columns 6 and 7 to VKat16Tx1 and
            ' VKat19Tx1.
            Dim VKat1Tx1, VKat4Tx1, VKat7Tx1 As Integer
            Dim VKat16Tx1, VKat19Tx1, VKat22Tx1 As Integer
            ' VKat14Tx3 is the last of the three vPozicProtivnik13 leftovers, the one neither
            ' vPozicProtivnik15 row started at. Both the third vPozicProtivnik20 row and the
            ' vPozicProtivnik12 row hang off this cell.
            Dim VKat14Tx3 As Integer
            ' The Tx3 locals hold the second vPozicProtivnik20 row found by the I20 scan. VKat1Tx3
            ' is column 0, VKat4Tx3 column 1, VKat7Tx3 column 3, VKat16Tx3 column 4 and VKat19Tx3
            ' column 5.
            Dim VKat1Tx3, VKat4Tx3, VKat7Tx3 As Integer
            Dim VKat16Tx3, VKat19Tx3 As Integer
            ' VKat13Tx3 is the column 1 or 2 cell of the second vPozicProtivnik15 row that the
            ' second vPozicProtivnik20 row did not start at. It must be free.
            Dim VKat13Tx3 As Integer
            ' The Tx4 locals on this line hold the third vPozicProtivnik20 row, the one whose
            ' column 0 equals VKat14Tx3. They use the same column layout as the other
            ' vPozicProtivnik20 reads.
            Dim VKat1Tx4, VKat4Tx4, VKat7Tx4 As Integer
            Dim VKat16Tx4, VKat19Tx4 As Integer
            ' VKat2Tx4, VKat5Tx4 and VKat8Tx4, with VKat11Tx4, VKat14Tx4 and VKat20Tx4 on the next
            ' line, hold columns 0 to 5 of the vPozicProtivnik12 row. Columns 1 to 3 are the
            ' candidate starts for the second vPozicProtivnik27 row, and columns 4 and 5 must be
            ' free.
            Dim VKat2Tx4, VKat5Tx4, VKat8Tx4 As Integer
            Dim VKat11Tx4, VKat14Tx4, VKat20Tx4 As Integer
            ' The Tx5 locals hold columns 0 to 4 of the first vPozicProtivnik27 row. VKat2Tx5,
            ' declared below, is the column 1 or 2 cell of the first vPozicProtivnik15 row that
            ' this vPozicProtivnik27 row did not start at.
            Dim VKat1Tx5, VKat4Tx5, VKat7Tx5 As Integer
            Dim VKat11Tx5, VKat14Tx5 As Integer
            Dim VKat2Tx5 As Integer
            ' The Tx7 locals hold columns 0 to 4 of the second vPozicProtivnik27 row, in the same
            ' order as the Tx5 set, so the two rows can be compared column by column.
            Dim VKat1Tx7, VKat4Tx7, VKat7Tx7 As Integer
            Dim VKat11Tx7, VKat14Tx7 As Integer
            ' The Tx6 locals are derived, not read from a table. VKat4Tx6 and VKat7Tx6 come from
            ' the vPozicProtivnik12 row, and VKat8Tx6 and VKat9Tx6 from the shared-cell test
            ' between the two vPozicProtivnik27 rows. VKat5Tx6 comes from columns 6 and 7 of the
            ' second vPozicProtivnik15 row.
            Dim VKat4Tx6, VKat7Tx6 As Integer
            Dim VKat8Tx6, VKat9Tx6 As Integer
            Dim VKat5Tx6 As Integer
            ' VKat1Tx must appear in vPozicProtivnik30 and in the link columns of
            ' vPozicProtivnik13. It is also the value handed to f2.fCourseIsResolved_2 and stored
            ' in vPozicIgrok on success, so every deeper level ultimately serves this one cell.
            VKat1Tx = vPozicProtivnik20(I3, VKatIndex1)
            ' VKat2Tx is the only outer cell passed to the prize check. VKat1Tx itself is not
            ' checked here.
            VKat2Tx = vPozicProtivnik20(I3, VKatIndex2)

            VKat3Tx = vPozicProtivnik20(I3, VKatIndex3)
            VKat4Tx = vPozicProtivnik20(I3, VKatIndex4)
            VKat5 = vPozicProtivnik20(I3, VKatIndex5)
            ' Column 1 of the outer row must be free before any other table is scanned.
            If Not f2.fAdvantage_prize_4Z(VKat2Tx) Then
                ' vPozicProtivnik30 acts only as a gate: VKat1Tx must appear in columns 0 to 2 of
                ' some row. Nothing below reads I2 or that row's cells, and VKat1, VKat4 and VKat7
                ' are overwritten straight away. Each further matching row therefore repeats the
                ' same inner search.
                For I2 = 0 To vNumPozicProtivnik30 - 1
                    ' Only columns 0 to 2 of each vPozicProtivnik30 row are compared with VKat1Tx.
                    VKat1 = vPozicProtivnik30(I2, 0)
                    VKat4 = vPozicProtivnik30(I2, 1)
                    VKat7 = vPozicProtivnik30(I2, 2)
                    ' A Case list matches when the tested value equals any of its items, so this
                    ' is one test against three cells. Example: VKat1Tx = 5 and the row holds 2,
                    ' 5, 9. The second item matches and the vPozicProtivnik13 scan runs; with 2,
                    ' 4, 9 nothing matches and I2 moves on.
                    Select Case VKat1Tx
                        Case VKat1, VKat4, VKat7
                            ' This scan sits inside the vPozicProtivnik30 loop, so all the work
                            ' below it is repeated for every vPozicProtivnik30 row that contains
                            ' VKat1Tx. A repeat search gives the same result, because it never
                            ' reads the vPozicProtivnik30 row.
                            For I1 = 0 To vNumPozicProtivnik13 - 1
                                ' VKat1, VKat4 and VKat7 are reused here for the vPozicProtivnik13
                                ' row, overwriting the vPozicProtivnik30 values. The next pass of
                                ' the outer loop reloads them.
                                VKat1 = vPozicProtivnik13(I1, 0)
                                ' Only columns 0, 3, 4 and 5 of a vPozicProtivnik13 row take part
                                ' in the link test. Columns 1, 2, 6 and 7 are never read, and
                                ' columns 8 and 9 are read only for the prize check.
                                VKat4 = vPozicProtivnik13(I1, 3)
                                VKat7 = vPozicProtivnik13(I1, 4)
                                VKat11 = vPozicProtivnik13(I1, 5)
                                Select Case VKat1Tx
                                    ' The row qualifies when VKat1Tx sits in any of its four link
                                    ' columns, not only in column 0. This differs from the deeper
                                    ' tables, where a row is picked by its column 0 alone.
                                    Case VKat1, VKat4, VKat7, VKat11
                                        ' The link cells are copied again into the Tx0 set. The
                                        ' first-match chain below compares against VKat1, VKat4,
                                        ' VKat7 and VKat11 instead, so these copies do not steer
                                        ' it.
                                        VKat1Tx0 = vPozicProtivnik13(I1, 0)
                                        VKat4Tx0 = vPozicProtivnik13(I1, 3)
                                        VKat7Tx0 = vPozicProtivnik13(I1, 4)
                                        VKat11Tx0 = vPozicProtivnik13(I1, 5)
                                        ' Columns 8 and 9 of the vPozicProtivnik13 row are the two
                                        ' cells passed to f2.fAdvantage_prize_4Z just below.
                                        VKat16Tx0 = vPozicProtivnik13(I1, 8)
                                        VKat19Tx0 = vPozicProtivnik13(I1, 9)
                                        'Приз не должен присутствовать
                                        If Not f2.fAdvantage_prize_4Z(VKat16Tx0) And Not f2.fAdvantage_prize_4Z(VKat19Tx0) Then
                                            Flag1 = 0
                                            ' Select Case on a flag with a lone Case 0 acts as "if
                                            ' nothing has matched yet". The same pattern repeats
                                            ' at every level from here down, each level with its
                                            ' own flag.
                                            Select Case Flag1
                                                ' First-match chain. The Case test on VKat1Tx above
                                                ' guarantees that one of these four tests matches.
                                                ' The other three cells of the vPozicProtivnik13 row
                                                ' go to VKat14Tx, VKat15Tx and VKat17Tx in column
                                                ' order. A single-line If makes every statement
                                                ' after Then conditional, so Flag1 becomes 1 only on
                                                ' a match. Once it is 1, the later Case 0 blocks are
                                                ' skipped, so if a cell repeats within the row, the
                                                ' earlier column decides.
                                                Case 0 : If VKat1Tx = VKat1 Then VKat14Tx = VKat4 : VKat15Tx = VKat7 : VKat17Tx = VKat11 : Flag1 = 1
                                            End Select
                                            Select Case Flag1
                                                ' Tests column 3. This runs only when column 0 did
                                                ' not equal VKat1Tx, and on a match it leaves
                                                ' columns 0, 4 and 5 as the three leftover cells.
                                                Case 0 : If VKat1Tx = VKat4 Then VKat14Tx = VKat1 : VKat15Tx = VKat7 : VKat17Tx = VKat11 : Flag1 = 1
                                            End Select
                                            Select Case Flag1
                                                ' Example: columns 0, 3, 4 and 5 hold 7, 8, 9 and
                                                ' 10, and VKat1Tx = 9. The two tests above fail.
                                                ' This one matches, setting VKat14Tx = 7, VKat15Tx =
                                                ' 8 and VKat17Tx = 10, and sets Flag1 to 1 so the
                                                ' column-5 test is skipped.
                                                Case 0 : If VKat1Tx = VKat7 Then VKat14Tx = VKat1 : VKat15Tx = VKat4 : VKat17Tx = VKat11 : Flag1 = 1
                                            End Select
                                            Select Case Flag1
                                                ' Tests column 5. It still runs with Flag1 at 0 only
                                                ' when columns 0, 3 and 4 all differ from VKat1Tx.
                                                Case 0 : If VKat1Tx = VKat11 Then VKat14Tx = VKat1 : VKat15Tx = VKat4 : VKat17Tx = VKat7 : Flag1 = 1
                                            End Select
                                            Select Case Flag1
                                                ' Only a linked vPozicProtivnik13 row reaches the
                                                ' deeper scans. With Flag1 at 0 the row would end
                                                ' here and I1 would move on.
                                                Case 1
                                                    ' Select Case True with Case True is always entered;
                                                    ' it only adds nesting and tests nothing.
                                                    Select Case True
                                                        Case True
                                                            ' vPozicProtivnik15 is scanned in full for each
                                                            ' vPozicProtivnik13 row that passes its link and
                                                            ' prize tests.
                                                            For I15 = 0 To vNumPozicProtivnik15 - 1
                                                                ' VKat1 is reused at every level as the current
                                                                ' row's column-0 cell. Each inner scan overwrites it
                                                                ' and each outer pass reloads it. The first-match
                                                                ' chains at each level compare against VKat1 before
                                                                ' any deeper scan changes it, so moving a chain
                                                                ' below its inner loop would compare the wrong
                                                                ' value.
                                                                VKat1 = vPozicProtivnik15(I15, 0)
                                                                ' Column 0 of the row is tested against the three
                                                                ' leftover vPozicProtivnik13 cells. The cell already
                                                                ' matched to VKat1Tx is not among them, unless that
                                                                ' row repeats a value.
                                                                Select Case VKat1
                                                                    Case VKat14Tx, VKat15Tx, VKat17Tx
                                                                        ' Columns 6 and 7 are the cells tested for a prize.
                                                                        ' Column 3 is kept as VKat22Tx8 for the column-3
                                                                        ' comparisons further down.
                                                                        VKat1Tx8 = vPozicProtivnik15(I15, 0)
                                                                        ' Columns 1 and 2 of this first vPozicProtivnik15
                                                                        ' row later decide where the first vPozicProtivnik27
                                                                        ' row may start. The other of the two becomes
                                                                        ' VKat2Tx5, which must be free.
                                                                        VKat4Tx8 = vPozicProtivnik15(I15, 1)
                                                                        VKat7Tx8 = vPozicProtivnik15(I15, 2)
                                                                        VKat16Tx8 = vPozicProtivnik15(I15, 6)
                                                                        VKat19Tx8 = vPozicProtivnik15(I15, 7)
                                                                        VKat22Tx8 = vPozicProtivnik15(I15, 3)
                                                                        ' VB's And does not short-circuit, so
                                                                        ' f2.fAdvantage_prize_4Z runs for both cells even
                                                                        ' when the first already reports a prize. The row
                                                                        ' passes only when both calls return False.
                                                                        If Not f2.fAdvantage_prize_4Z(VKat16Tx8) And Not f2.fAdvantage_prize_4Z(VKat19Tx8) Then
                                                                            Flag2 = 0
                                                                            Select Case Flag2
                                                                                ' The vPozicProtivnik15 row starts at one of the
                                                                                ' three cells left by the chain above. The other two
                                                                                ' go to VKat1Tx2 and VKat4Tx2, in column order, for
                                                                                ' the next scan.
                                                                                Case 0 : If VKat1 = VKat14Tx Then VKat1Tx2 = VKat15Tx : VKat4Tx2 = VKat17Tx : Flag2 = 1
                                                                            End Select
                                                                            Select Case Flag2
                                                                                ' Example: VKat14Tx, VKat15Tx and VKat17Tx are 7, 8
                                                                                ' and 10, and this row starts at 8. The first test
                                                                                ' fails and this one matches, giving VKat1Tx2 = 7
                                                                                ' and VKat4Tx2 = 10.
                                                                                Case 0 : If VKat1 = VKat15Tx Then VKat1Tx2 = VKat14Tx : VKat4Tx2 = VKat17Tx : Flag2 = 1
                                                                            End Select
                                                                            Select Case Flag2
                                                                                ' Reached with Flag2 still 0 only when the row
                                                                                ' starts at VKat17Tx and not at either earlier cell.
                                                                                ' It leaves VKat14Tx and VKat15Tx as the pair.
                                                                                Case 0 : If VKat1 = VKat17Tx Then VKat1Tx2 = VKat14Tx : VKat4Tx2 = VKat15Tx : Flag2 = 1
                                                                            End Select
                                                                            Select Case Flag2
                                                                                ' Flag2 is 1 whenever the Case above matched,
                                                                                ' because the three tests cover the same three
                                                                                ' values. This gate therefore passes every row that
                                                                                ' got this far.
                                                                                Case 1
                                                                                    Select Case True
                                                                                        Case True
                                                                                            ' The same table is scanned again from row 0 with a
                                                                                            ' separate index, I16. I15 and the Tx8 values are
                                                                                            ' untouched, so the outer vPozicProtivnik15 scan
                                                                                            ' resumes correctly once this loop ends.
                                                                                            For I16 = 0 To vNumPozicProtivnik15 - 1
                                                                                                VKat1 = vPozicProtivnik15(I16, 0)
                                                                                                Select Case VKat1
                                                                                                    ' The second vPozicProtivnik15 row must start at one
                                                                                                    ' of the two cells left over from the first row; the
                                                                                                    ' scan restarts at row 0.
                                                                                                    Case VKat1Tx2, VKat4Tx2
                                                                                                        ' Columns 1 and 2 of this second vPozicProtivnik15
                                                                                                        ' row pick the second vPozicProtivnik20 row. Columns
                                                                                                        ' 6 and 7 pick the start of the second
                                                                                                        ' vPozicProtivnik27 row at the Flag8 step.
                                                                                                        VKat1Tx1 = vPozicProtivnik15(I16, 0)
                                                                                                        VKat4Tx1 = vPozicProtivnik15(I16, 1)
                                                                                                        VKat7Tx1 = vPozicProtivnik15(I16, 2)
                                                                                                        VKat16Tx1 = vPozicProtivnik15(I16, 6)
                                                                                                        VKat19Tx1 = vPozicProtivnik15(I16, 7)
                                                                                                        ' Column 3 goes to VKat22Tx1 for the test below. If
                                                                                                        ' I16 lands on the same row as I15, both column-3
                                                                                                        ' reads come from one cell, so the test below always
                                                                                                        ' drops that pairing.
                                                                                                        VKat22Tx1 = vPozicProtivnik15(I16, 3)
                                                                                                        ' The two vPozicProtivnik15 rows must differ in
                                                                                                        ' column 3. That column from both rows is also used
                                                                                                        ' later to rule out the second vPozicProtivnik27
                                                                                                        ' row.
                                                                                                        If VKat22Tx1 <> VKat22Tx8 Then
                                                                                                            Flag3 = 0
                                                                                                            ' Runs when this row starts at VKat1Tx2 and leaves
                                                                                                            ' VKat4Tx2 as the last leftover.
                                                                                                            Select Case Flag3
                                                                                                                ' VKat14Tx3 gets whichever of the two leftover cells
                                                                                                                ' the second vPozicProtivnik15 row did not start at.
                                                                                                                ' The second vPozicProtivnik20 row and the
                                                                                                                ' vPozicProtivnik12 row below must both start there.
                                                                                                                Case 0 : If VKat1 = VKat1Tx2 Then VKat14Tx3 = VKat4Tx2 : Flag3 = 1
                                                                                                            End Select
                                                                                                            Select Case Flag3
                                                                                                                ' Example: VKat1Tx2 = 7, VKat4Tx2 = 10 and this row
                                                                                                                ' starts at 10. The first test fails and this one
                                                                                                                ' sets VKat14Tx3 = 7.
                                                                                                                Case 0 : If VKat1 = VKat4Tx2 Then VKat14Tx3 = VKat1Tx2 : Flag3 = 1
                                                                                                            End Select
                                                                                                            Select Case Flag3
                                                                                                                ' With Flag3 at 1, all three vPozicProtivnik13
                                                                                                                ' leftovers are now assigned: one to each
                                                                                                                ' vPozicProtivnik15 row and one to VKat14Tx3.
                                                                                                                Case 1
                                                                                                                    Select Case True
                                                                                                                        Case True
                                                                                                                            ' vPozicProtivnik20 is scanned here with its own
                                                                                                                            ' index while the outer I3 pass is still open.
                                                                                                                            ' VKat1Tx and VKat2Tx are not assigned below, so the
                                                                                                                            ' outer row's cells stay intact; only the shared
                                                                                                                            ' VKat1 is overwritten.
                                                                                                                            For I20 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                VKat1 = vPozicProtivnik20(I20, 0)
                                                                                                                                Select Case VKat1
                                                                                                                                    ' A vPozicProtivnik20 row starting at column 1 or 2
                                                                                                                                    ' of the second vPozicProtivnik15 row. Its column 1
                                                                                                                                    ' must be free, and so must the other of those two
                                                                                                                                    ' cells.
                                                                                                                                    Case VKat4Tx1, VKat7Tx1
                                                                                                                                        ' VKat1Tx3 and VKat4Tx3 are columns 0 and 1 of this
                                                                                                                                        ' second vPozicProtivnik20 row. Column 1 is passed
                                                                                                                                        ' to the prize check just below.
                                                                                                                                        VKat1Tx3 = vPozicProtivnik20(I20, 0)
                                                                                                                                        VKat4Tx3 = vPozicProtivnik20(I20, 1)
                                                                                                                                        ' Same column layout as the outer read: columns 0,
                                                                                                                                        ' 1, 3, 4 and 5, with column 2 skipped.
                                                                                                                                        VKat7Tx3 = vPozicProtivnik20(I20, 3)
                                                                                                                                        VKat16Tx3 = vPozicProtivnik20(I20, 4)
                                                                                                                                        VKat19Tx3 = vPozicProtivnik20(I20, 5)
                                                                                                                                        ' Column 1 of this second vPozicProtivnik20 row must
                                                                                                                                        ' be free, as for the outer row. A prize here drops
                                                                                                                                        ' the row and I20 moves on.
                                                                                                                                        If Not f2.fAdvantage_prize_4Z(VKat4Tx3) Then
                                                                                                                                            Flag4 = 0
                                                                                                                                            ' Runs when this row starts at column 1 of the
                                                                                                                                            ' second vPozicProtivnik15 row, which leaves column
                                                                                                                                            ' 2 for VKat13Tx3.
                                                                                                                                            Select Case Flag4
                                                                                                                                                ' VKat13Tx3 becomes the other of the two
                                                                                                                                                ' vPozicProtivnik15 cells and gets its own prize
                                                                                                                                                ' check next. If neither matches, Flag4 stays 0.
                                                                                                                                                Case 0 : If VKat1 = VKat4Tx1 Then VKat13Tx3 = VKat7Tx1 : Flag4 = 1
                                                                                                                                            End Select
                                                                                                                                            Select Case Flag4
                                                                                                                                                ' Example: the second vPozicProtivnik15 row holds 30
                                                                                                                                                ' and 31 in columns 1 and 2, and this row starts at
                                                                                                                                                ' 31. The first test fails and this one sets
                                                                                                                                                ' VKat13Tx3 = 30, which then goes through the prize
                                                                                                                                                ' check.
                                                                                                                                                Case 0 : If VKat1 = VKat7Tx1 Then VKat13Tx3 = VKat4Tx1 : Flag4 = 1
                                                                                                                                            End Select
                                                                                                                                            Select Case Flag4
                                                                                                                                                Case 1
                                                                                                                                                    ' A prize on VKat13Tx3 drops this vPozicProtivnik20
                                                                                                                                                    ' row, and the I20 scan continues with the next one.
                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(VKat13Tx3) Then
                                                                                                                                                        ' The second vPozicProtivnik20 row must start at
                                                                                                                                                        ' VKat14Tx3; only its column 1 is checked for a
                                                                                                                                                        ' prize.
                                                                                                                                                        For I13 = 0 To vNumPozicProtivnik20 - 1
                                                                                                                                                            VKat1 = vPozicProtivnik20(I13, 0)
                                                                                                                                                            Select Case VKat1
                                                                                                                                                                Case VKat14Tx3
                                                                                                                                                                    ' VKat1Tx4 is a copy of column 0 and equals
                                                                                                                                                                    ' VKat14Tx3 here. The vPozicProtivnik12 scan below
                                                                                                                                                                    ' matches against this copy.
                                                                                                                                                                    VKat1Tx4 = vPozicProtivnik20(I13, 0)
                                                                                                                                                                    VKat4Tx4 = vPozicProtivnik20(I13, 1)
                                                                                                                                                                    VKat7Tx4 = vPozicProtivnik20(I13, 3)
                                                                                                                                                                    VKat16Tx4 = vPozicProtivnik20(I13, 4)
                                                                                                                                                                    VKat19Tx4 = vPozicProtivnik20(I13, 5)
                                                                                                                                                                    ' Only column 1 of this third vPozicProtivnik20 row
                                                                                                                                                                    ' is passed to the prize check. A prize there ends
                                                                                                                                                                    ' this I13 pass.
                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(VKat4Tx4) Then
                                                                                                                                                                        ' The vPozicProtivnik12 row must start at VKat1Tx4,
                                                                                                                                                                        ' which equals VKat14Tx3. Its columns 4 and 5 must
                                                                                                                                                                        ' both be free.
                                                                                                                                                                        For I12 = 0 To vNumPozicProtivnik12 - 1
                                                                                                                                                                            ' Reloads VKat1 from the vPozicProtivnik12 row. The
                                                                                                                                                                            ' third vPozicProtivnik20 row's column 0 is still
                                                                                                                                                                            ' held in VKat1Tx4.
                                                                                                                                                                            VKat1 = vPozicProtivnik12(I12, 0)
                                                                                                                                                                            Select Case VKat1
                                                                                                                                                                                Case VKat1Tx4
                                                                                                                                                                                    ' Column 0 again equals VKat1Tx4. Columns 1 to 3
                                                                                                                                                                                    ' become VKat5Tx4, VKat8Tx4 and VKat11Tx4, the three
                                                                                                                                                                                    ' cells the second vPozicProtivnik27 row may start
                                                                                                                                                                                    ' at.
                                                                                                                                                                                    VKat2Tx4 = vPozicProtivnik12(I12, 0)
                                                                                                                                                                                    VKat5Tx4 = vPozicProtivnik12(I12, 1)
                                                                                                                                                                                    VKat8Tx4 = vPozicProtivnik12(I12, 2)
                                                                                                                                                                                    VKat11Tx4 = vPozicProtivnik12(I12, 3)
                                                                                                                                                                                    ' Columns 4 and 5 of the vPozicProtivnik12 row go to
                                                                                                                                                                                    ' VKat14Tx4 and VKat20Tx4. They are the two cells of
                                                                                                                                                                                    ' this row passed to the prize check.
                                                                                                                                                                                    VKat14Tx4 = vPozicProtivnik12(I12, 4)
                                                                                                                                                                                    VKat20Tx4 = vPozicProtivnik12(I12, 5)
                                                                                                                                                                                    ' Both prize calls run whatever the first returns.
                                                                                                                                                                                    ' The row passes only when neither cell has a prize;
                                                                                                                                                                                    ' otherwise I12 moves on.
                                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(VKat14Tx4) And Not f2.fAdvantage_prize_4Z(VKat20Tx4) Then
                                                                                                                                                                                        ' A vPozicProtivnik27 row starting at column 1 or 2
                                                                                                                                                                                        ' of the first vPozicProtivnik15 row.
                                                                                                                                                                                        For I27 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                                                                                            ' The first vPozicProtivnik27 row is picked by its
                                                                                                                                                                                            ' column 0 alone, against columns 1 and 2 of the
                                                                                                                                                                                            ' first vPozicProtivnik15 row (VKat4Tx8, VKat7Tx8).
                                                                                                                                                                                            VKat1 = vPozicProtivnik27(I27, 0)
                                                                                                                                                                                            Select Case VKat1
                                                                                                                                                                                                Case VKat4Tx8, VKat7Tx8
                                                                                                                                                                                                    ' Column 0 is kept as VKat1Tx5 for the final link
                                                                                                                                                                                                    ' test. Columns 1 and 2 are compared with the second
                                                                                                                                                                                                    ' vPozicProtivnik27 row. Columns 3 and 4 are the
                                                                                                                                                                                                    ' pair kept apart from column 3 of the
                                                                                                                                                                                                    ' vPozicProtivnik15 rows and from the second
                                                                                                                                                                                                    ' vPozicProtivnik27 row's pair.
                                                                                                                                                                                                    VKat1Tx5 = vPozicProtivnik27(I27, 0)
                                                                                                                                                                                                    VKat4Tx5 = vPozicProtivnik27(I27, 1)
                                                                                                                                                                                                    VKat7Tx5 = vPozicProtivnik27(I27, 2)
                                                                                                                                                                                                    VKat11Tx5 = vPozicProtivnik27(I27, 3)
                                                                                                                                                                                                    VKat14Tx5 = vPozicProtivnik27(I27, 4)
                                                                                                                                                                                                    ' Columns 3 and 4 of this vPozicProtivnik27 row must
                                                                                                                                                                                                    ' both differ from column 3 of the first
                                                                                                                                                                                                    ' vPozicProtivnik15 row.
                                                                                                                                                                                                    If VKat11Tx5 <> VKat22Tx8 And VKat14Tx5 <> VKat22Tx8 Then
                                                                                                                                                                                                        Flag5 = 0
                                                                                                                                                                                                        ' Reached only when the column-3 test above passed.
                                                                                                                                                                                                        ' The chain sorts which of the two first
                                                                                                                                                                                                        ' vPozicProtivnik15 cells this row starts at.
                                                                                                                                                                                                        Select Case Flag5
                                                                                                                                                                                                            ' VKat2Tx5 gets the other of those two cells and
                                                                                                                                                                                                            ' must be free.
                                                                                                                                                                                                            Case 0 : If VKat1 = VKat4Tx8 Then VKat2Tx5 = VKat7Tx8 : Flag5 = 1
                                                                                                                                                                                                        End Select
                                                                                                                                                                                                        Select Case Flag5
                                                                                                                                                                                                            ' Example: the first vPozicProtivnik15 row holds 20
                                                                                                                                                                                                            ' and 21 in columns 1 and 2, and this row starts at
                                                                                                                                                                                                            ' 21. The first test fails and this one sets
                                                                                                                                                                                                            ' VKat2Tx5 = 20.
                                                                                                                                                                                                            Case 0 : If VKat1 = VKat7Tx8 Then VKat2Tx5 = VKat4Tx8 : Flag5 = 1
                                                                                                                                                                                                        End Select
                                                                                                                                                                                                        Select Case Flag5
                                                                                                                                                                                                            Case 1
                                                                                                                                                                                                                ' A prize on VKat2Tx5 drops this first
                                                                                                                                                                                                                ' vPozicProtivnik27 row, and I27 moves on to the
                                                                                                                                                                                                                ' next one.
                                                                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(VKat2Tx5) Then
                                                                                                                                                                                                                    ' The second vPozicProtivnik27 row starts at one of
                                                                                                                                                                                                                    ' columns 1 to 3 of the vPozicProtivnik12 row.
                                                                                                                                                                                                                    For I27_1 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                                                                                                                        ' VKat1 is overwritten here, but VKat1Tx5 still
                                                                                                                                                                                                                        ' holds the first vPozicProtivnik27 row's column 0.
                                                                                                                                                                                                                        ' The final link test uses that copy.
                                                                                                                                                                                                                        VKat1 = vPozicProtivnik27(I27_1, 0)
                                                                                                                                                                                                                        Select Case VKat1
                                                                                                                                                                                                                            Case VKat5Tx4, VKat8Tx4, VKat11Tx4
                                                                                                                                                                                                                                ' Columns 0 to 4 again. Column 0 is checked against
                                                                                                                                                                                                                                ' columns 6 and 7 of the second vPozicProtivnik15
                                                                                                                                                                                                                                ' row, columns 1 and 2 against the first
                                                                                                                                                                                                                                ' vPozicProtivnik27 row, and columns 3 and 4 against
                                                                                                                                                                                                                                ' the earlier column-3 values.
                                                                                                                                                                                                                                VKat1Tx7 = vPozicProtivnik27(I27_1, 0)
                                                                                                                                                                                                                                VKat4Tx7 = vPozicProtivnik27(I27_1, 1)
                                                                                                                                                                                                                                VKat7Tx7 = vPozicProtivnik27(I27_1, 2)
                                                                                                                                                                                                                                VKat11Tx7 = vPozicProtivnik27(I27_1, 3)
                                                                                                                                                                                                                                VKat14Tx7 = vPozicProtivnik27(I27_1, 4)
                                                                                                                                                                                                                                ' Skip the second vPozicProtivnik27 row when its
                                                                                                                                                                                                                                ' columns 3 and 4 hold the same pair as the first
                                                                                                                                                                                                                                ' row's, in either order. And binds tighter than Or,
                                                                                                                                                                                                                                ' so this reads (same order) Or (swapped order). If
                                                                                                                                                                                                                                ' this is the same row as the first one, it always
                                                                                                                                                                                                                                ' lands here and is dropped.
                                                                                                                                                                                                                                If VKat11Tx7 = VKat11Tx5 And VKat14Tx7 = VKat14Tx5 Or VKat11Tx7 = VKat14Tx5 And VKat14Tx7 = VKat11Tx5 Then
                                                                                                                                                                                                                                    'Любое значение - Ничего не делать
                                                                                                                                                                                                                                Else
                                                                                                                                                                                                                                    ' Neither column 3 nor column 4 of this row may
                                                                                                                                                                                                                                    ' equal column 3 of either vPozicProtivnik15 row
                                                                                                                                                                                                                                    ' (VKat22Tx8, VKat22Tx1).
                                                                                                                                                                                                                                    If VKat11Tx7 <> VKat22Tx8 And VKat14Tx7 <> VKat22Tx8 And VKat11Tx7 <> VKat22Tx1 And VKat14Tx7 <> VKat22Tx1 Then
                                                                                                                                                                                                                                        Flag6 = 0
                                                                                                                                                                                                                                        ' VKat4Tx6 and VKat7Tx6 get the two cells among
                                                                                                                                                                                                                                        ' columns 1 to 3 of the vPozicProtivnik12 row that
                                                                                                                                                                                                                                        ' this vPozicProtivnik27 row does not start at, in
                                                                                                                                                                                                                                        ' column order. If the row repeats a cell, the first
                                                                                                                                                                                                                                        ' match wins.
                                                                                                                                                                                                                                        Select Case Flag6
                                                                                                                                                                                                                                            ' Reached with this row's column 0 equal to one of
                                                                                                                                                                                                                                            ' columns 1 to 3 of the vPozicProtivnik12 row, so
                                                                                                                                                                                                                                            ' one of the three tests matches. This test handles
                                                                                                                                                                                                                                            ' column 1 and leaves columns 2 and 3.
                                                                                                                                                                                                                                            Case 0 : If VKat1 = VKat5Tx4 Then VKat4Tx6 = VKat8Tx4 : VKat7Tx6 = VKat11Tx4 : Flag6 = 1
                                                                                                                                                                                                                                        End Select
                                                                                                                                                                                                                                        Select Case Flag6
                                                                                                                                                                                                                                            Case 0 : If VKat1 = VKat8Tx4 Then VKat4Tx6 = VKat5Tx4 : VKat7Tx6 = VKat11Tx4 : Flag6 = 1
                                                                                                                                                                                                                                        End Select
                                                                                                                                                                                                                                        Select Case Flag6
                                                                                                                                                                                                                                            ' Example: columns 1 to 3 of the vPozicProtivnik12
                                                                                                                                                                                                                                            ' row hold 40, 50 and 60, and this row starts at 60.
                                                                                                                                                                                                                                            ' The first two tests fail, and this one sets
                                                                                                                                                                                                                                            ' VKat4Tx6 = 40 and VKat7Tx6 = 50.
                                                                                                                                                                                                                                            Case 0 : If VKat1 = VKat11Tx4 Then VKat4Tx6 = VKat5Tx4 : VKat7Tx6 = VKat8Tx4 : Flag6 = 1
                                                                                                                                                                                                                                        End Select
                                                                                                                                                                                                                                        Select Case Flag6
                                                                                                                                                                                                                                            ' Flag6 is 1 whenever the Case on VKat5Tx4, VKat8Tx4
                                                                                                                                                                                                                                            ' and VKat11Tx4 matched, so this gate passes every
                                                                                                                                                                                                                                            ' row that reached the chain.
                                                                                                                                                                                                                                            Case 1
                                                                                                                                                                                                                                                ' Only VKat4Tx6 is checked for a prize. VKat7Tx6
                                                                                                                                                                                                                                                ' instead has to match the start of the first
                                                                                                                                                                                                                                                ' vPozicProtivnik27 row at the last step.
                                                                                                                                                                                                                                                If Not f2.fAdvantage_prize_4Z(VKat4Tx6) Then
                                                                                                                                                                                                                                                    Flag7 = 0
                                                                                                                                                                                                                                                    ' The two vPozicProtivnik27 rows must share one cell
                                                                                                                                                                                                                                                    ' among their columns 1 and 2. VKat8Tx6 gets the
                                                                                                                                                                                                                                                    ' first row's other cell and VKat9Tx6 the second
                                                                                                                                                                                                                                                    ' row's other cell. Example: first row columns 1, 2
                                                                                                                                                                                                                                                    ' = 10, 20 and second row = 30, 10; the third test
                                                                                                                                                                                                                                                    ' matches, giving VKat8Tx6 = 20 and VKat9Tx6 = 30.
                                                                                                                                                                                                                                                    ' With no shared cell, Flag7 stays 0 and the row is
                                                                                                                                                                                                                                                    ' dropped; if both cells are shared, the first test
                                                                                                                                                                                                                                                    ' wins.
                                                                                                                                                                                                                                                    Select Case Flag7
                                                                                                                                                                                                                                                        ' Compares column 1 of the second row with column 1
                                                                                                                                                                                                                                                        ' of the first. On a match, the two column-2 cells
                                                                                                                                                                                                                                                        ' are the leftovers.
                                                                                                                                                                                                                                                        Case 0 : If VKat4Tx7 = VKat4Tx5 Then VKat8Tx6 = VKat7Tx5 : VKat9Tx6 = VKat7Tx7 : Flag7 = 1
                                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                                    Select Case Flag7
                                                                                                                                                                                                                                                        ' Compares column 1 of the second row with column 2
                                                                                                                                                                                                                                                        ' of the first. It runs only when the test above
                                                                                                                                                                                                                                                        ' failed.
                                                                                                                                                                                                                                                        Case 0 : If VKat4Tx7 = VKat7Tx5 Then VKat8Tx6 = VKat4Tx5 : VKat9Tx6 = VKat7Tx7 : Flag7 = 1
                                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                                    Select Case Flag7
                                                                                                                                                                                                                                                        ' Compares column 2 of the second row with column 1
                                                                                                                                                                                                                                                        ' of the first. The second row's column 1 becomes
                                                                                                                                                                                                                                                        ' VKat9Tx6.
                                                                                                                                                                                                                                                        Case 0 : If VKat7Tx7 = VKat4Tx5 Then VKat8Tx6 = VKat7Tx5 : VKat9Tx6 = VKat4Tx7 : Flag7 = 1
                                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                                    Select Case Flag7
                                                                                                                                                                                                                                                        ' Compares column 2 of the second row with column 2
                                                                                                                                                                                                                                                        ' of the first. It runs only when the other three
                                                                                                                                                                                                                                                        ' pairings failed, and on a match both column-1
                                                                                                                                                                                                                                                        ' cells become the leftovers.
                                                                                                                                                                                                                                                        Case 0 : If VKat7Tx7 = VKat7Tx5 Then VKat8Tx6 = VKat4Tx5 : VKat9Tx6 = VKat4Tx7 : Flag7 = 1
                                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                                    Select Case Flag7
                                                                                                                                                                                                                                                        Case 1
                                                                                                                                                                                                                                                            ' Both leftover cells must be free. A prize on
                                                                                                                                                                                                                                                            ' either drops this second vPozicProtivnik27 row,
                                                                                                                                                                                                                                                            ' and I27_1 moves on.
                                                                                                                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(VKat8Tx6) And Not f2.fAdvantage_prize_4Z(VKat9Tx6) Then
                                                                                                                                                                                                                                                                Flag8 = 0
                                                                                                                                                                                                                                                                ' The second vPozicProtivnik15 row's columns 6 and 7
                                                                                                                                                                                                                                                                ' were only read until now. Here they become the
                                                                                                                                                                                                                                                                ' link for the second vPozicProtivnik27 row.
                                                                                                                                                                                                                                                                Select Case Flag8
                                                                                                                                                                                                                                                                    ' The second vPozicProtivnik27 row must start at
                                                                                                                                                                                                                                                                    ' column 6 or 7 of the second vPozicProtivnik15 row.
                                                                                                                                                                                                                                                                    ' The other of those two cells becomes VKat5Tx6 and
                                                                                                                                                                                                                                                                    ' must be free. If neither matches, Flag8 stays 0
                                                                                                                                                                                                                                                                    ' and nothing further is tried for this row.
                                                                                                                                                                                                                                                                    Case 0 : If VKat16Tx1 = VKat1Tx7 Then VKat5Tx6 = VKat19Tx1 : Flag8 = 1
                                                                                                                                                                                                                                                                End Select
                                                                                                                                                                                                                                                                Select Case Flag8
                                                                                                                                                                                                                                                                    ' Example: the second vPozicProtivnik15 row holds 70
                                                                                                                                                                                                                                                                    ' and 71 in columns 6 and 7, and VKat1Tx7 = 71. The
                                                                                                                                                                                                                                                                    ' first test fails and this one sets VKat5Tx6 = 70.
                                                                                                                                                                                                                                                                    Case 0 : If VKat19Tx1 = VKat1Tx7 Then VKat5Tx6 = VKat16Tx1 : Flag8 = 1
                                                                                                                                                                                                                                                                End Select
                                                                                                                                                                                                                                                                Select Case Flag8
                                                                                                                                                                                                                                                                    Case 1
                                                                                                                                                                                                                                                                        ' A prize on VKat5Tx6 drops the row, and the I27_1
                                                                                                                                                                                                                                                                        ' scan moves on to the next one.
                                                                                                                                                                                                                                                                        If Not f2.fAdvantage_prize_4Z(VKat5Tx6) Then
                                                                                                                                                                                                                                                                            Flag9 = 0
                                                                                                                                                                                                                                                                            ' Flag9 is the only flag here set by a plain
                                                                                                                                                                                                                                                                            ' equality with no cell assigned. It just records
                                                                                                                                                                                                                                                                            ' that the first vPozicProtivnik27 row's column 0
                                                                                                                                                                                                                                                                            ' matches the leftover vPozicProtivnik12 cell.
                                                                                                                                                                                                                                                                            Select Case Flag9
                                                                                                                                                                                                                                                                                ' Final link: the first vPozicProtivnik27 row must
                                                                                                                                                                                                                                                                                ' start at VKat7Tx6, the leftover vPozicProtivnik12
                                                                                                                                                                                                                                                                                ' cell that had no prize check of its own.
                                                                                                                                                                                                                                                                                Case 0 : If VKat1Tx5 = VKat7Tx6 Then Flag9 = 1
                                                                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                                                                            ' Flag9 is 1 only when the first vPozicProtivnik27
                                                                                                                                                                                                                                                                            ' row starts at VKat7Tx6. Otherwise the I27_1 scan
                                                                                                                                                                                                                                                                            ' continues, and Flag9 is reset before its next
                                                                                                                                                                                                                                                                            ' test.
                                                                                                                                                                                                                                                                            Select Case Flag9
                                                                                                                                                                                                                                                                                ' f2.fCourseIsResolved_2 is called with VKat1Tx and
                                                                                                                                                                                                                                                                                ' the constant 2 only here, after every link,
                                                                                                                                                                                                                                                                                ' distinctness and prize test in the chain has
                                                                                                                                                                                                                                                                                ' passed for the current rows.
                                                                                                                                                                                                                                                                                Case 1
                                                                                                                                                                                                                                                                                    ' This is the only exit that returns a result. Exit
                                                                                                                                                                                                                                                                                    ' Sub leaves all nested loops at once, so the first
                                                                                                                                                                                                                                                                                    ' combination found in scan order wins and later
                                                                                                                                                                                                                                                                                    ' rows are never examined. Reordering any loop or
                                                                                                                                                                                                                                                                                    ' any first-match chain can change which move is
                                                                                                                                                                                                                                                                                    ' chosen. When f2.fCourseIsResolved_2 returns False,
                                                                                                                                                                                                                                                                                    ' the scan simply moves on to the next candidate.
                                                                                                                                                                                                                                                                                    ' The move stored is VKat1Tx, the column-0 cell of
                                                                                                                                                                                                                                                                                    ' the outer vPozicProtivnik20 row, not any cell
                                                                                                                                                                                                                                                                                    ' found deeper down.
                                                                                                                                                                                                                                                                                    If f2.fCourseIsResolved_2(VKat1Tx, 2) Then vPozicIgrok = VKat1Tx : vFlag3 = 1 : Exit Sub
                                                                                                                                                                                                                                                                            End Select
                                                                                                                                                                                                                                                                        End If
                                                                                                                                                                                                                                                                End Select
                                                                                                                                                                                                                                                            End If
                                                                                                                                                                                                                                                    End Select
                                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                                        End Select
                                                                                                                                                                                                                                    End If
                                                                                                                                                                                                                                End If
                                                                                                                                                                                                                        End Select
                                                                                                                                                                                                                    Next
                                                                                                                                                                                                                End If
                                                                                                                                                                                                        End Select
                                                                                                                                                                                                    End If
                                                                                                                                                                                            End Select
                                                                                                                                                                                        Next
                                                                                                                                                                                    End If
                                                                                                                                                                            End Select
                                                                                                                                                                        Next
                                                                                                                                                                    End If
                                                                                                                                                            End Select
                                                                                                                                                        Next
                                                                                                                                                    End If
                                                                                                                                            End Select
                                                                                                                                        End If
                                                                                                                                End Select
                                                                                                                            Next
                                                                                                                    End Select
                                                                                                            End Select
                                                                                                        End If
                                                                                                End Select
                                                                                            Next
                                                                                    End Select
                                                                            End Select
                                                                        End If
                                                                End Select
                                                            Next
                                                    End Select
                                            End Select
                                        End If
                                End Select
                            Next
                    End Select
                Next
            End If
        Next
    End Sub

End Class
