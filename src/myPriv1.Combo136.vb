Imports System.Math

Partial Public Class myPriv1

    ''' <summary>
    ''' Searches one side's precomputed tables, chained 20 -&gt; 15 -&gt; 24 -&gt; 27 -&gt; 20, for
    ''' a move. n = 2 scans the vPozicIgrok* tables with fAdvantage_loss, n = 1 scans the
    ''' vPozicProtivnik* tables with fAdvantage_prize_4Z, and any other n does nothing. The first
    ''' candidate in table order that passes every check is stored in vPozicIgrok and the method
    ''' returns at once, so row order decides which move is chosen. If nothing passes, vPozicIgrok
    ''' and vFlag3 are left unchanged.
    ''' </summary>
    Private Sub fCombo136(ByVal n As Integer)
        '##########################################################
        '=========================================================
        '--------------------------------------------------------------------------------------------------------------

        'Защита 14Z: 14+11B+11B Плюс Плюс 11B+24Z ходом 13
        '--------------------------------------------------------------------------------------------------------------

        Dim vPos_13 As Integer
        '---------------------------------------------------------------------------------------------------------------------
        Dim vElem_1 As Integer
        ' vElem_7 holds whichever of columns 1 and 2 of the table-15 row the current table-24 row
        ' was not keyed by. It is set before every read, so a value left from an earlier row is
        ' never used.
        Dim vElem_7 As Integer      '24Z
        ' vElem_7_1 plays the same role one level deeper, for columns 1 and 2 of the table-27 row
        ' and the key of the second table-20 row.
        Dim vElem_7_1 As Integer

        ' vFlag_1 and vFlag_1_1 are reset to 0 before each other-of-two choice and become 1 when a
        ' branch takes a value. The second branch runs only while the flag is still 0.
        Dim vFlag_1 As Integer
        Dim vFlag_1_1 As Integer

        ' These locals keep their last values between rows and across both branches. Each one is
        ' assigned inside the Case that matched before any test reads it.
        Dim vPos_0 As Integer
        Dim vPos_1 As Integer
        Dim vPos_2 As Integer
        Dim vPos_3 As Integer
        Dim vPos_4 As Integer
        Dim vPos_5 As Integer
        Dim vPos_6 As Integer
        Dim vPos_1_1 As Integer
        Dim vPos_4_1 As Integer
        Dim vPos_5_2 As Integer
        Dim vPos_6_2 As Integer

        ' vVar_0 and vVar_2 are columns 1 and 2 of the table-15 row and serve as the two join keys
        ' into table 24. vVar_3 is column 1 of the table-24 row and joins table 27.
        Dim vVar_0 As Integer
        Dim vVar_1 As Integer
        Dim vVar_2 As Integer
        Dim vVar_3 As Integer

        ' vNumNext_8 and vNumNext_6 come from columns 6 and 7 of table 15, and vNumNext_7 and
        ' vNumNext_1 from columns 4 and 5 of table 24. The side's value check must return False
        ' for all four.
        Dim vNumNext_1 As Integer
        Dim vNumNext_2 As Integer
        Dim vNumNext_4 As Integer
        Dim vNumNext_6 As Integer
        Dim vNumNext_7 As Integer
        Dim vNumNext_8 As Integer
        ' vNumNext_1_2 and vNumNext_2_2 are columns 1 and 2 of the table-27 row and are the two
        ' keys for the second pass over table 20.
        Dim vNumNext_1_2 As Integer
        Dim vNumNext_2_2 As Integer
        Dim vNumNext_2_1 As Integer
        Dim vNumNext_3_1 As Integer
        Dim vNumNext_4_1 As Integer

        ' There is one counter per nesting level: i for the outer table-20 pass, j for table 15, k
        ' for table 24, l for table 27 and m for the second table-20 pass. Separate counters let
        ' the second table-20 pass run without moving i.
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        '--------------------------------------------------------------------------------------------------------------

        If n = 2 Then
            ' An empty table (count 0) gives 0 To -1, so the loop body never runs and this branch
            ' finds nothing.
            For i = 0 To vNumPozicIgrok20 - 1
                ' Column 0 is the key that table-15 rows are matched on. Column 1 goes to both
                ' fPosRoundPos and fAdvantage_loss in the test below.
                vPos_1 = vPozicIgrok20(i, 0)
                vVar_1 = vPozicIgrok20(i, 1)
                vPos_4 = vPozicIgrok20(i, 3)
                vNumNext_4 = vPozicIgrok20(i, 4)
                vNumNext_2 = vPozicIgrok20(i, 5)

                ' The outer row is kept only if fPosRoundPos accepts its key with column 1, and
                ' column 1 fails fAdvantage_loss.
                If f2.fPosRoundPos(vPos_1, vVar_1) = True And f2.fAdvantage_loss(vVar_1) = False Then
                    ' Table 15 is scanned from its start for each accepted table-20 row, and every
                    ' row whose key equals vPos_1 is tried in turn, so one table-20 row can lead
                    ' to several table-15 rows.
                    For j = 0 To vNumPozicIgrok15 - 1
                        vElem_1 = vPozicIgrok15(j, 0)
                        ' A Select Case with a single Case works as an equality filter: rows with
                        ' another key fall through with no work and the loop moves on.
                        Select Case vElem_1
                            Case vPos_1

                                ' Column 3 is kept as vPos_3 so that table-24 rows whose column 2
                                ' or 3 repeats it can be rejected. Columns 1 and 2 feed the
                                ' table-24 join.
                                vPos_0 = vPozicIgrok15(j, 0)
                                vVar_0 = vPozicIgrok15(j, 1)
                                vVar_2 = vPozicIgrok15(j, 2)
                                vNumNext_8 = vPozicIgrok15(j, 6)
                                vNumNext_6 = vPozicIgrok15(j, 7)
                                vPos_3 = vPozicIgrok15(j, 3)

                                ' Columns 6 and 7 of the table-15 row must both fail the check
                                ' before table 24 is scanned.
                                If f2.fAdvantage_loss(vNumNext_8) = False And f2.fAdvantage_loss(vNumNext_6) = False Then

                                    ' vElem_1 is reused as the key in every nested loop. Once an
                                    ' inner loop has run it no longer holds this table's key, so
                                    ' any later use must reread it from the row.
                                    For k = 0 To vNumPozicIgrok24 - 1
                                        ' For each table-15 row that passes, table 24 is scanned
                                        ' in full again, so the work grows with the product of the
                                        ' table sizes at each level.
                                        vElem_1 = vPozicIgrok24(k, 0)
                                        Select Case vElem_1
                                            ' A row matches when its key equals either value. If
                                            ' vVar_0 and vVar_2 are equal, a matching row is still
                                            ' visited only once by this Case.
                                            Case vVar_0, vVar_2
                                                ' Column 1 of the table-24 row is saved as vVar_3
                                                ' for the table-27 join, and columns 2 and 3 are
                                                ' saved because table-27 rows are compared with
                                                ' them.
                                                vVar_3 = vPozicIgrok24(k, 1)
                                                vNumNext_7 = vPozicIgrok24(k, 4)
                                                vNumNext_1 = vPozicIgrok24(k, 5)
                                                vPos_5 = vPozicIgrok24(k, 2)
                                                vPos_6 = vPozicIgrok24(k, 3)
                                                ' vPos_2 keeps this row's key, which vElem_1 held a
                                                ' moment ago. The deeper loops overwrite vElem_1, so
                                                ' the move recorded at the end is taken from vPos_2.
                                                vPos_2 = vPozicIgrok24(k, 0)

                                                ' A row whose column 2 or column 3 equals vPos_3
                                                ' (column 3 of the table-15 row) is rejected before
                                                ' any deeper scan. For example, vPos_3 = 5 drops a
                                                ' row whose column 2 is 5.
                                                If vPos_5 <> vPos_3 And vPos_6 <> vPos_3 And f2.fAdvantage_loss(vNumNext_7) = False And f2.fAdvantage_loss(vNumNext_1) = False Then
                                                    ' Inside this Case, vElem_1 equals vVar_0 or vVar_2,
                                                    ' so one branch always sets the flag and vElem_7
                                                    ' gets the other value. When vVar_0 = vVar_2 the
                                                    ' first branch wins and vElem_7 equals the key
                                                    ' itself.
                                                    vFlag_1 = 0
                                                    ' vFlag_1 was just set to 0, so this test always
                                                    ' holds. It has the same shape as the second test,
                                                    ' and each branch runs only while no value has been
                                                    ' taken.
                                                    If vFlag_1 = 0 Then
                                                        If vElem_1 = vVar_0 Then
                                                            vElem_7 = vVar_2
                                                            vFlag_1 = 1
                                                        End If
                                                    End If
                                                    ' This runs only when the row key did not equal
                                                    ' vVar_0. With vVar_0 = 4 and vVar_2 = 9, a row
                                                    ' keyed 9 reaches here and gives vElem_7 = 4.
                                                    If vFlag_1 = 0 Then
                                                        If vElem_1 = vVar_2 Then
                                                            vElem_7 = vVar_0
                                                            vFlag_1 = 1
                                                        End If
                                                    End If
                                                    ' The Case above matched vVar_0 or vVar_2, so one of
                                                    ' the two branches has set the flag and this test
                                                    ' holds on every pass.
                                                    If vFlag_1 = 1 Then
                                                        ' The unmatched value must also fail the check. A
                                                        ' row keyed by vVar_0 therefore needs vVar_2 to
                                                        ' pass, and the reverse.
                                                        If f2.fAdvantage_loss(vElem_7) = False Then

                                                            ' Table-27 rows are joined on column 1 of the
                                                            ' table-24 row (vVar_3).
                                                            For l = 0 To vNumPozicIgrok27 - 1
                                                                ' Table 27 is rescanned for each table-24 row that
                                                                ' passes, and only rows keyed by vVar_3 go on.
                                                                vElem_1 = vPozicIgrok27(l, 0)
                                                                Select Case vElem_1
                                                                    Case vVar_3
                                                                        ' Columns 1 and 2 of the table-27 row become the
                                                                        ' keys for the second table-20 pass. Columns 3 and 4
                                                                        ' are compared with columns 2 and 3 of the table-24
                                                                        ' row.
                                                                        vPos_13 = vPozicIgrok27(l, 0)
                                                                        vNumNext_1_2 = vPozicIgrok27(l, 1)
                                                                        vNumNext_2_2 = vPozicIgrok27(l, 2)
                                                                        vPos_5_2 = vPozicIgrok27(l, 3)
                                                                        vPos_6_2 = vPozicIgrok27(l, 4)
                                                                        ' And binds tighter than Or, so this is true when
                                                                        ' columns 3 and 4 hold the same pair as vPos_5 and
                                                                        ' vPos_6, in either order. Such rows fall into the
                                                                        ' empty Then and are skipped. For example, with
                                                                        ' vPos_5 = 3 and vPos_6 = 9, a row with (9, 3) is
                                                                        ' skipped but a row with (9, 4) goes on.
                                                                        If vPos_5_2 = vPos_5 And vPos_6_2 = vPos_6 Or vPos_5_2 = vPos_6 And vPos_6_2 = vPos_5 Then
                                                                        Else

                                                                            ' This condition is constant, so the block always
                                                                            ' runs once the pair test above sends control to
                                                                            ' Else.
                                                                            If True Then

                                                                                ' This is a second pass over table 20, taking rows
                                                                                ' keyed by column 1 or column 2 of the table-27 row.
                                                                                ' These rows face the same fPosRoundPos test and
                                                                                ' value check as the outer loop.
                                                                                For m = 0 To vNumPozicIgrok20 - 1
                                                                                    ' This pass starts table 20 from row 0 again with
                                                                                    ' its own counter m. The outer row i may itself be
                                                                                    ' matched here if its key equals column 1 or 2 of
                                                                                    ' the table-27 row.
                                                                                    vElem_1 = vPozicIgrok20(m, 0)
                                                                                    Select Case vElem_1
                                                                                        Case vNumNext_1_2, vNumNext_2_2

                                                                                            ' The same column layout as the outer pass is read
                                                                                            ' for this row, and column 1 is the value tested
                                                                                            ' together with the key.
                                                                                            vPos_1_1 = vPozicIgrok20(m, 0)
                                                                                            vNumNext_3_1 = vPozicIgrok20(m, 1)
                                                                                            vPos_4_1 = vPozicIgrok20(m, 3)
                                                                                            vNumNext_4_1 = vPozicIgrok20(m, 4)
                                                                                            vNumNext_2_1 = vPozicIgrok20(m, 5)

                                                                                            ' And does not short-circuit, so fAdvantage_loss
                                                                                            ' runs even when fPosRoundPos returns False. Both
                                                                                            ' calls must give the stated results for the row to
                                                                                            ' go on.
                                                                                            If f2.fPosRoundPos(vPos_1_1, vNumNext_3_1) = True And f2.fAdvantage_loss(vNumNext_3_1) = False Then

                                                                                                ' The same other-of-two rule applies to columns 1
                                                                                                ' and 2 of the table-27 row. vElem_7_1 is the value
                                                                                                ' this table-20 row was not keyed by.
                                                                                                vFlag_1_1 = 0
                                                                                                ' vElem_1 now holds the key of this second table-20
                                                                                                ' row. With table-27 columns 1 and 2 equal to 6 and
                                                                                                ' 13, a row keyed 6 gives vElem_7_1 = 13.
                                                                                                If vFlag_1_1 = 0 Then
                                                                                                    If vElem_1 = vNumNext_1_2 Then
                                                                                                        vElem_7_1 = vNumNext_2_2
                                                                                                        vFlag_1_1 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' When both table-27 columns hold the same value,
                                                                                                ' the first branch has already set the flag and this
                                                                                                ' one is skipped, so vElem_7_1 equals the key.
                                                                                                If vFlag_1_1 = 0 Then
                                                                                                    If vElem_1 = vNumNext_2_2 Then
                                                                                                        vElem_7_1 = vNumNext_1_2
                                                                                                        vFlag_1_1 = 1
                                                                                                    End If
                                                                                                End If


                                                                                                ' The Case matched one of the two table-27 values,
                                                                                                ' so the flag is 1 here on every pass.
                                                                                                If vFlag_1_1 = 1 Then
                                                                                                    ' This is the last value check before the move
                                                                                                    ' tests. A True result drops only this table-20 row,
                                                                                                    ' and the m loop goes on.
                                                                                                    If f2.fAdvantage_loss(vElem_7_1) = False Then

                                                                                                        ' VB And and Or do not short-circuit, and And binds
                                                                                                        ' tighter than Or, so every f2 call in this test is
                                                                                                        ' evaluated. The dangerous-cage check only decides
                                                                                                        ' the result when Igrok is "+". With Igrok "0" it is
                                                                                                        ' ignored, and any other Igrok value rejects the
                                                                                                        ' move.
                                                                                                        If f2.fCourseIsResolved_2(vPos_2, n) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPos_2) = False Or Igrok = "0") Then

                                                                                                            ' vPos_2 is column 0 of the table-24 row, which the
                                                                                                            ' Case above matched against vVar_0 or vVar_2. So
                                                                                                            ' the recorded move is always one of the two values
                                                                                                            ' taken from columns 1 and 2 of the table-15 row.
                                                                                                            vPozicIgrok = vPos_2
                                                                                                            ' vFlag3 is set to 1 together with the move, and
                                                                                                            ' this method never sets it to any other value.
                                                                                                            vFlag3 = 1
                                                                                                            ' Return leaves all five loops at once, so no later
                                                                                                            ' row at any level is examined and the first
                                                                                                            ' candidate in scan order is kept.
                                                                                                            Return
                                                                                                        End If
                                                                                                    End If
                                                                                                End If

                                                                                            End If

                                                                                            '---

                                                                                    End Select

                                                                                Next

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
        '===============================================================================
        '=========================================================
        If n = 1 Then
            ' n does not change inside the method, so only one of the two If n blocks can run.
            ' This pass reads only the vPozicProtivnik* tables and their counts.
            For i = 0 To vNumPozicProtivnik20 - 1
                ' The column layout matches the n = 2 branch: column 0 is the join key for table
                ' 15 and column 1 is the value tested.
                vPos_1 = vPozicProtivnik20(i, 0)
                vVar_1 = vPozicProtivnik20(i, 1)
                vPos_4 = vPozicProtivnik20(i, 3)
                vNumNext_4 = vPozicProtivnik20(i, 4)
                vNumNext_2 = vPozicProtivnik20(i, 5)

                ' This is the same search as for n = 2, run on the vPozicProtivnik* tables, with
                ' fAdvantage_prize_4Z in place of fAdvantage_loss at every check.
                If f2.fPosRoundPos(vPos_1, vVar_1) = True And f2.fAdvantage_prize_4Z(vVar_1) = False Then
                    ' Each accepted table-20 row restarts the table-15 scan, and every table-15
                    ' row keyed by vPos_1 is tried in order.
                    For j = 0 To vNumPozicProtivnik15 - 1
                        vElem_1 = vPozicProtivnik15(j, 0)
                        Select Case vElem_1
                            Case vPos_1

                                ' Columns 1 and 2 again give the two keys into table 24, and
                                ' column 3 gives the value that table-24 columns 2 and 3 must
                                ' differ from. Columns 6 and 7 are the values checked next.
                                vPos_0 = vPozicProtivnik15(j, 0)
                                vVar_0 = vPozicProtivnik15(j, 1)
                                vVar_2 = vPozicProtivnik15(j, 2)
                                vNumNext_8 = vPozicProtivnik15(j, 6)
                                vNumNext_6 = vPozicProtivnik15(j, 7)
                                vPos_3 = vPozicProtivnik15(j, 3)

                                ' Both columns are tested with fAdvantage_prize_4Z, and both calls
                                ' are evaluated because And does not short-circuit.
                                If f2.fAdvantage_prize_4Z(vNumNext_8) = False And f2.fAdvantage_prize_4Z(vNumNext_6) = False Then

                                    ' Each table-15 row that passes restarts the full scan of
                                    ' table 24.
                                    For k = 0 To vNumPozicProtivnik24 - 1
                                        vElem_1 = vPozicProtivnik24(k, 0)
                                        Select Case vElem_1
                                            Case vVar_0, vVar_2
                                                ' As in the n = 2 branch, column 1 joins table 27,
                                                ' columns 2 and 3 are kept for the repeat tests,
                                                ' columns 4 and 5 are checked, and column 0 is the
                                                ' candidate move.
                                                vVar_3 = vPozicProtivnik24(k, 1)
                                                vNumNext_7 = vPozicProtivnik24(k, 4)
                                                vNumNext_1 = vPozicProtivnik24(k, 5)
                                                vPos_5 = vPozicProtivnik24(k, 2)
                                                vPos_6 = vPozicProtivnik24(k, 3)
                                                vPos_2 = vPozicProtivnik24(k, 0)

                                                ' A row fails here when it repeats vPos_3 in column
                                                ' 2 or 3, or when fAdvantage_prize_4Z returns True
                                                ' for column 4 or column 5.
                                                If vPos_5 <> vPos_3 And vPos_6 <> vPos_3 And f2.fAdvantage_prize_4Z(vNumNext_7) = False And f2.fAdvantage_prize_4Z(vNumNext_1) = False Then
                                                    ' The same other-of-two rule as the n = 2 branch
                                                    ' applies: vElem_7 is whichever of vVar_0 and vVar_2
                                                    ' this row was not keyed by.
                                                    vFlag_1 = 0
                                                    ' This first branch always runs, since the flag was
                                                    ' just cleared. It takes vVar_2 when the row is
                                                    ' keyed by vVar_0.
                                                    If vFlag_1 = 0 Then
                                                        If vElem_1 = vVar_0 Then
                                                            vElem_7 = vVar_2
                                                            vFlag_1 = 1
                                                        End If
                                                    End If
                                                    If vFlag_1 = 0 Then
                                                        If vElem_1 = vVar_2 Then
                                                            vElem_7 = vVar_0
                                                            vFlag_1 = 1
                                                        End If
                                                    End If
                                                    ' The Case matched one of the two keys, so the flag
                                                    ' is always 1 at this point.
                                                    If vFlag_1 = 1 Then
                                                        If f2.fAdvantage_prize_4Z(vElem_7) = False Then

                                                            ' Table 27 is rescanned for each passing table-24
                                                            ' row, keeping only rows keyed by column 1 of that
                                                            ' table-24 row.
                                                            For l = 0 To vNumPozicProtivnik27 - 1
                                                                vElem_1 = vPozicProtivnik27(l, 0)
                                                                Select Case vElem_1
                                                                    Case vVar_3
                                                                        ' Columns 1 and 2 key the second pass over table 20.
                                                                        ' Columns 3 and 4 are compared as a pair with
                                                                        ' columns 2 and 3 of the table-24 row.
                                                                        vPos_13 = vPozicProtivnik27(l, 0)
                                                                        vNumNext_1_2 = vPozicProtivnik27(l, 1)
                                                                        vNumNext_2_2 = vPozicProtivnik27(l, 2)
                                                                        vPos_5_2 = vPozicProtivnik27(l, 3)
                                                                        vPos_6_2 = vPozicProtivnik27(l, 4)
                                                                        ' This has the same grouping as the n = 2 branch: a
                                                                        ' table-27 row whose columns 3 and 4 repeat vPos_5
                                                                        ' and vPos_6 in either order is skipped.
                                                                        If vPos_5_2 = vPos_5 And vPos_6_2 = vPos_6 Or vPos_5_2 = vPos_6 And vPos_6_2 = vPos_5 Then
                                                                        Else

                                                                            ' The constant condition lets the block run whenever
                                                                            ' the pair test sends control to Else.
                                                                            If True Then

                                                                                ' The second pass over the vPozicProtivnik20 table
                                                                                ' uses counter m, so the outer pass at i is left in
                                                                                ' place and its own row can match again here.
                                                                                For m = 0 To vNumPozicProtivnik20 - 1
                                                                                    vElem_1 = vPozicProtivnik20(m, 0)
                                                                                    Select Case vElem_1
                                                                                        Case vNumNext_1_2, vNumNext_2_2

                                                                                            ' The key and column 1 of this row are tested
                                                                                            ' exactly as the outer row was, with fPosRoundPos
                                                                                            ' and fAdvantage_prize_4Z.
                                                                                            vPos_1_1 = vPozicProtivnik20(m, 0)
                                                                                            vNumNext_3_1 = vPozicProtivnik20(m, 1)
                                                                                            vPos_4_1 = vPozicProtivnik20(m, 3)
                                                                                            vNumNext_4_1 = vPozicProtivnik20(m, 4)
                                                                                            vNumNext_2_1 = vPozicProtivnik20(m, 5)

                                                                                            ' Both calls run on every matched row because And
                                                                                            ' does not short-circuit.
                                                                                            If f2.fPosRoundPos(vPos_1_1, vNumNext_3_1) = True And f2.fAdvantage_prize_4Z(vNumNext_3_1) = False Then

                                                                                                ' vElem_1 holds this row's key, which equals column
                                                                                                ' 1 or column 2 of the table-27 row, and vElem_7_1
                                                                                                ' takes the other of the two.
                                                                                                vFlag_1_1 = 0
                                                                                                If vFlag_1_1 = 0 Then
                                                                                                    If vElem_1 = vNumNext_1_2 Then
                                                                                                        vElem_7_1 = vNumNext_2_2
                                                                                                        vFlag_1_1 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vFlag_1_1 = 0 Then
                                                                                                    If vElem_1 = vNumNext_2_2 Then
                                                                                                        vElem_7_1 = vNumNext_1_2
                                                                                                        vFlag_1_1 = 1
                                                                                                    End If
                                                                                                End If


                                                                                                ' The flag is always 1 here, since the Case matched
                                                                                                ' one of the two values.
                                                                                                If vFlag_1_1 = 1 Then
                                                                                                    ' A True result from fAdvantage_prize_4Z for the
                                                                                                    ' leftover table-27 value drops this table-20 row,
                                                                                                    ' and the m loop moves on.
                                                                                                    If f2.fAdvantage_prize_4Z(vElem_7_1) = False Then

                                                                                                        ' This test groups the same way as the n = 2 test.
                                                                                                        ' It also requires fCourseIsResolved_2 for side 2,
                                                                                                        ' so vPos_2 must be accepted for both n = 1 and n =
                                                                                                        ' 2.
                                                                                                        If f2.fCourseIsResolved_2(vPos_2, n) = True And f2.fCourseIsResolved_2(vPos_2, 2) = True And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPos_2) = False Or Igrok = "0") Then

                                                                                                            ' vPos_2 is column 0 of the current table-24 row and
                                                                                                            ' equals vVar_0 or vVar_2 of the table-15 row. As in
                                                                                                            ' the n = 2 branch, the move is drawn from table
                                                                                                            ' 15's columns 1 and 2.
                                                                                                            vPozicIgrok = vPos_2
                                                                                                            vFlag3 = 1
                                                                                                            ' Returning here skips the rest of every loop, so
                                                                                                            ' earlier rows in each table take priority over
                                                                                                            ' later ones.
                                                                                                            Return
                                                                                                        End If
                                                                                                    End If
                                                                                                End If

                                                                                            End If

                                                                                            '---

                                                                                    End Select

                                                                                Next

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
        '===============================================================================
        '=========================================================
    End Sub

    ''' <summary>
    ''' Works only on the vPozicProtivnik* tables, chained 20 -&gt; 30 -&gt; 13 -&gt; 20 -&gt; 24,
    ''' with every value check done by fAdvantage_prize_4Z. It stores the first vPos_14 that passes
    ''' all checks and fCourseIsResolved_2 for side 2, then returns. Otherwise vPozicIgrok and
    ''' vFlag3 are left unchanged.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_13()
        ' Protection_14Z.14_11B+11B_Plus_11B_24Z.13
        '---------------------------------------------------------------------------------------------------------------
        Dim vPos_14 As Integer '11B
        ' vPos_20 keeps the key of the second table-20 row, so the table-24 join still has it
        ' after vElem_1 is reused.
        Dim vPos_20 As Integer
        Dim vPos_24 As Integer
        ' vElem_1 is reused as the key holder at every loop level. The partner choices after each
        ' match read the value set by the most recent loop.
        Dim vElem_1 As Integer 'the element of array
        ' vPart_14_2, vPart_14_1 and vPart_14_2_2 hold the three values of table-13 columns 0, 3,
        ' 4 and 5 that vPos_14 did not match, in column order.
        Dim vPart_14_2 As Integer 'the partner of 14_2
        Dim vPart_14_1 As Integer
        Dim vPart_14_2_2 As Integer
        ' vPart_14_1_1 and vPart_14_2_1 hold the two partners left after the key of the second
        ' table-20 row is taken out of the three.
        Dim vPart_14_1_1 As Integer
        Dim vPart_14_2_1 As Integer
        ' vPart_24_1 is the other of table-13 columns 8 and 9, and vPart_24_2 is the other of
        ' table-24 columns 4 and 5.
        Dim vPart_24_1 As Integer 'the partner of 24_1
        Dim vPart_24_2 As Integer
        Dim vFlag_1 As Integer
        Dim vFlag_1_1 As Integer
        ' vFlag_2 gates the column 8/9 choice and vFlag_15 the column 4/5 choice, following the
        ' same 0-then-1 pattern as vFlag_1.
        Dim vFlag_2 As Integer 'the flag: value = 0 the partner isn't found; value = 1 the partner is found
        Dim vFlag_15 As Integer
        '-------------------------------------------
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        ' The p_ and v_ locals hold raw columns read from the current rows of tables 20, 13 and
        ' 24.
        Dim p_14_1_1 As Integer
        Dim p_14_1_2 As Integer
        Dim p_14_2_1 As Integer
        Dim p_14_2_2 As Integer
        Dim p_20_1 As Integer
        Dim p_20_2 As Integer
        Dim p_24_1_1 As Integer
        Dim p_24_1_2 As Integer
        Dim p_24_2_1 As Integer
        Dim p_24_2_2 As Integer

        Dim v_14_1 As Integer
        Dim v_14_2 As Integer
        Dim v_14_2_2 As Integer
        Dim v_20_1 As Integer
        Dim v_20_2 As Integer
        Dim v_24_1_1 As Integer
        Dim v_24_1_2 As Integer
        Dim v_24_2_1 As Integer
        Dim v_24_2_2 As Integer
        Dim v_24_2_3 As Integer
        Dim v_24_2_4 As Integer
        Dim v_24_2_5 As Integer

        ' Each row of the vPozicProtivnik20 table supplies a candidate move, its key vPos_14, and
        ' rows are tried in table order.
        For i = 0 To vNumPozicProtivnik20 - 1
            ' Column 0 is the candidate move and column 1 is the value checked first. Columns 3, 4
            ' and 5 are also read into locals here.
            vPos_14 = vPozicProtivnik20(i, 0)
            p_14_1_1 = vPozicProtivnik20(i, 1)
            p_14_2_1 = vPozicProtivnik20(i, 3)
            v_14_1 = vPozicProtivnik20(i, 4)
            v_14_2 = vPozicProtivnik20(i, 5)
            ' Only column 1 of the outer table-20 row is checked before the table-30 scan.
            If f2.fAdvantage_prize_4Z(p_14_1_1) = False Then
                ' For each accepted outer row the whole of table 30 is scanned, and every row
                ' keyed by vPos_14 starts its own pass over table 13.
                For j = 0 To vNumPozicProtivnik30 - 1
                    vElem_1 = vPozicProtivnik30(j, 0)
                    Select Case vElem_1
                        ' A table-30 row only has to exist with this key; none of its other
                        ' columns are read. Each matching table-30 row repeats the whole table-13
                        ' scan.
                        Case vPos_14 'costs after move 14
                            '......................................................................
                            For k = 0 To vNumPozicProtivnik13 - 1
                                ' Columns 0, 3, 4 and 5 are read before the Select because the
                                ' match itself compares vPos_14 with all four.
                                vElem_1 = vPozicProtivnik13(k, 0)
                                p_14_1_2 = vPozicProtivnik13(k, 3)
                                p_14_2_2 = vPozicProtivnik13(k, 4)
                                v_14_2_2 = vPozicProtivnik13(k, 5)
                                ' This matches when vPos_14 appears in column 0, 3, 4 or 5 of the
                                ' table-13 row, not only in the key column.
                                Select Case vPos_14
                                    ' The Case list is tried in order and the first equal value
                                    ' selects the branch. A row holding vPos_14 in several of
                                    ' these columns is still handled once.
                                    Case vElem_1, p_14_1_2, p_14_2_2, v_14_2_2
                                        ' These lines reread the same four columns under new
                                        ' names. Columns 8 and 9 are kept for comparison with
                                        ' column 1 of table-24 rows further in.
                                        p_24_1_1 = vPozicProtivnik13(k, 0)
                                        p_24_1_2 = vPozicProtivnik13(k, 3)
                                        p_24_2_2 = vPozicProtivnik13(k, 4)
                                        v_24_2_2 = vPozicProtivnik13(k, 5)
                                        v_24_2_5 = vPozicProtivnik13(k, 8)
                                        v_24_2_4 = vPozicProtivnik13(k, 9)

                                        ' The constant condition means every table-13 row that
                                        ' matched goes straight to the partner choice.
                                        If True Then

                                            ' vPos_14 matched one of columns 0, 3, 4 and 5 of this
                                            ' table-13 row, and the other three become its
                                            ' partners. The checks run in column order, so if
                                            ' vPos_14 appears twice the earlier column wins. For
                                            ' example, the row 7, 12, 15, 20 with vPos_14 = 15
                                            ' gives vPart_14_2 = 7, vPart_14_1 = 12 and
                                            ' vPart_14_2_2 = 20.
                                            vFlag_1 = 0
                                            If vFlag_1 = 0 Then
                                                ' With the row 15, 4, 15, 9 and vPos_14 = 15, this
                                                ' branch wins and the partners are 4, 15 and 9, so
                                                ' vPos_14 itself can become a partner.
                                                If vPos_14 = vElem_1 Then
                                                    vPart_14_2 = p_14_1_2
                                                    vPart_14_1 = p_14_2_2
                                                    vPart_14_2_2 = v_14_2_2
                                                    vFlag_1 = 1
                                                End If
                                            End If
                                            If vFlag_1 = 0 Then
                                                ' This is reached only when column 0 did not match,
                                                ' so the key column joins columns 4 and 5 as
                                                ' partners.
                                                If vPos_14 = p_14_1_2 Then
                                                    vPart_14_2 = vElem_1
                                                    vPart_14_1 = p_14_2_2
                                                    vPart_14_2_2 = v_14_2_2
                                                    vFlag_1 = 1
                                                End If
                                            End If
                                            If vFlag_1 = 0 Then
                                                If vPos_14 = p_14_2_2 Then
                                                    vPart_14_2 = vElem_1
                                                    vPart_14_1 = p_14_1_2
                                                    vPart_14_2_2 = v_14_2_2
                                                    vFlag_1 = 1
                                                End If
                                            End If
                                            If vFlag_1 = 0 Then
                                                ' This last branch keeps the first three columns as
                                                ' partners. Since the Case above matched one of the
                                                ' four columns, one branch has set the flag by now.
                                                If vPos_14 = v_14_2_2 Then
                                                    vPart_14_2 = vElem_1
                                                    vPart_14_1 = p_14_1_2
                                                    vPart_14_2_2 = p_14_2_2
                                                    vFlag_1 = 1
                                                End If
                                            End If

                                            ' vFlag_1 is 1 on every path that reaches here,
                                            ' because the Case above guaranteed a match among the
                                            ' four columns.
                                            If vFlag_1 = 1 Then
                                                If True Then

                                                    '==================================================================================================================
                                                    For l = 0 To vNumPozicProtivnik20 - 1
                                                        ' Table 20 is scanned again from row 0 with counter
                                                        ' l, taking rows whose key equals any of the three
                                                        ' partners. Each such row is handled separately.
                                                        vElem_1 = vPozicProtivnik20(l, 0)
                                                        Select Case vElem_1
                                                            Case vPart_14_2, vPart_14_1, vPart_14_2_2

                                                                ' vPos_20 repeats the key so that it survives when
                                                                ' vElem_1 is overwritten in the table-24 loop.
                                                                vPos_20 = vPozicProtivnik20(l, 0)
                                                                p_20_1 = vPozicProtivnik20(l, 1)
                                                                p_20_2 = vPozicProtivnik20(l, 3)
                                                                v_20_1 = vPozicProtivnik20(l, 4)
                                                                v_20_2 = vPozicProtivnik20(l, 5)

                                                                ' As in the outer pass, only column 1 is tested
                                                                ' before the partner split.
                                                                If f2.fAdvantage_prize_4Z(p_20_1) = False Then
                                                                    ' The key of this table-20 row is one of the three
                                                                    ' partners. The remaining two go to vPart_14_1_1 and
                                                                    ' vPart_14_2_1, and both must pass the check below.
                                                                    ' With partners 7, 12, 20 and a row keyed 12, they
                                                                    ' are 7 and 20.
                                                                    vFlag_1_1 = 0
                                                                    If vFlag_1_1 = 0 Then
                                                                        ' Partners are compared in order, so if two partners
                                                                        ' are equal, a row keyed by that value takes the
                                                                        ' first branch that matches.
                                                                        If vElem_1 = vPart_14_2 Then
                                                                            vPart_14_1_1 = vPart_14_1
                                                                            vPart_14_2_1 = vPart_14_2_2
                                                                            vFlag_1_1 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag_1_1 = 0 Then
                                                                        ' With partners 7, 12 and 20, a row keyed 12 reaches
                                                                        ' this branch after the vPart_14_2 test fails.
                                                                        If vElem_1 = vPart_14_1 Then
                                                                            vPart_14_1_1 = vPart_14_2
                                                                            vPart_14_2_1 = vPart_14_2_2
                                                                            vFlag_1_1 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlag_1_1 = 0 Then
                                                                        ' The third branch runs only when the key equals
                                                                        ' vPart_14_2_2 and neither of the earlier partners.
                                                                        If vElem_1 = vPart_14_2_2 Then
                                                                            vPart_14_1_1 = vPart_14_2
                                                                            vPart_14_2_1 = vPart_14_1
                                                                            vFlag_1_1 = 1
                                                                        End If
                                                                    End If

                                                                    ' The Case above matched one of the three partners,
                                                                    ' so the flag is always 1 here.
                                                                    If vFlag_1_1 = 1 Then

                                                                        ' Both leftover partners must fail the check; one
                                                                        ' passing partner drops this table-20 row.
                                                                        If f2.fAdvantage_prize_4Z(vPart_14_1_1) = False And f2.fAdvantage_prize_4Z(vPart_14_2_1) = False Then

                                                                            ' Table-24 rows are joined on the key of the
                                                                            ' table-20 row just matched (vPos_20), not on
                                                                            ' vPos_14.
                                                                            For m = 0 To vNumPozicProtivnik24 - 1
                                                                                ' Table 24 is scanned from the start for each
                                                                                ' table-20 row that passes, keeping rows keyed by
                                                                                ' vPos_20.
                                                                                vElem_1 = vPozicProtivnik24(m, 0)
                                                                                Select Case vElem_1
                                                                                    Case vPos_20
                                                                                        ' Column 1 is matched against table-13 columns 8 and
                                                                                        ' 9, and columns 4 and 5 against vPos_14. Columns 2
                                                                                        ' and 3 are read into locals.
                                                                                        v_24_1_1 = vPozicProtivnik24(m, 1)
                                                                                        v_24_1_2 = vPozicProtivnik24(m, 4)
                                                                                        v_24_2_1 = vPozicProtivnik24(m, 5)
                                                                                        p_24_2_1 = vPozicProtivnik24(m, 2)
                                                                                        v_24_2_3 = vPozicProtivnik24(m, 3)
                                                                                        vPos_24 = vPozicProtivnik24(m, 0)

                                                                                        ' fAdvantage_prize_4Z must return False for column 1
                                                                                        ' of the table-24 row before that column is compared
                                                                                        ' with table-13 columns 8 and 9.
                                                                                        If f2.fAdvantage_prize_4Z(v_24_1_1) = False Then
                                                                                            ' Column 1 of the table-24 row must equal column 8
                                                                                            ' or column 9 of the table-13 row chosen above. The
                                                                                            ' other of those two columns becomes vPart_24_1 and
                                                                                            ' is checked next. Column 8 is tested first, so when
                                                                                            ' both columns equal it, column 9 is taken as the
                                                                                            ' partner.
                                                                                            vFlag_2 = 0
                                                                                            If vFlag_2 = 0 Then
                                                                                                ' For example, table-13 columns 8 and 9 holding 4
                                                                                                ' and 11 with table-24 column 1 = 4 give vPart_24_1
                                                                                                ' = 11. A column 1 of 11 reaches the next test and
                                                                                                ' gives 4.
                                                                                                If v_24_2_5 = v_24_1_1 Then
                                                                                                    vPart_24_1 = v_24_2_4
                                                                                                    vFlag_2 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag_2 = 0 Then
                                                                                                If v_24_2_4 = v_24_1_1 Then
                                                                                                    vPart_24_1 = v_24_2_5
                                                                                                    vFlag_2 = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' When column 1 of the table-24 row matches neither
                                                                                            ' column 8 nor column 9, vFlag_2 stays 0 and this
                                                                                            ' table-24 row is dropped.
                                                                                            If vFlag_2 = 1 Then
                                                                                                ' fAdvantage_prize_4Z must also return False for the
                                                                                                ' partner taken from table 13.
                                                                                                If f2.fAdvantage_prize_4Z(vPart_24_1) = False Then
                                                                                                    ' Column 4 or column 5 of the table-24 row must hold
                                                                                                    ' vPos_14, and the other column becomes vPart_24_2.
                                                                                                    ' If neither does, vFlag_15 stays 0 and the row is
                                                                                                    ' dropped.
                                                                                                    vFlag_15 = 0
                                                                                                    If vFlag_15 = 0 Then
                                                                                                        ' For example, table-24 columns 4 and 5 holding 15
                                                                                                        ' and 22 with vPos_14 = 15 give vPart_24_2 = 22.
                                                                                                        If v_24_1_2 = vPos_14 Then
                                                                                                            vPart_24_2 = v_24_2_1
                                                                                                            vFlag_15 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlag_15 = 0 Then
                                                                                                        ' This is tested only when column 4 did not hold
                                                                                                        ' vPos_14. If both columns hold it, the first branch
                                                                                                        ' has already chosen column 5 as the partner.
                                                                                                        If v_24_2_1 = vPos_14 Then
                                                                                                            vPart_24_2 = v_24_1_2
                                                                                                            vFlag_15 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    '----------------------------------------------------------------------
                                                                                                    If vFlag_15 = 1 Then
                                                                                                        ' This is the last value check: fAdvantage_prize_4Z
                                                                                                        ' must return False for the partner from table 24.
                                                                                                        If f2.fAdvantage_prize_4Z(vPart_24_2) = False Then

                                                                                                            ' Side 2 is always passed here, even though only the
                                                                                                            ' vPozicProtivnik* tables were scanned.
                                                                                                            If f2.fCourseIsResolved_2(vPos_14, 2) = True Then


                                                                                                                ' The recorded move is the key of the outermost
                                                                                                                ' table-20 row, not a value from table 24 as in
                                                                                                                ' fCombo136.
                                                                                                                vPozicIgrok = vPos_14
                                                                                                                ' vFlag3 is set to 1 only together with a stored
                                                                                                                ' move, and this method never sets it to any other
                                                                                                                ' value.
                                                                                                                vFlag3 = 1
                                                                                                                ' Return leaves all five loops at once, so the first
                                                                                                                ' vPos_14 in scan order that passes every test is
                                                                                                                ' kept.
                                                                                                                Return
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                    '----------------------------------------------------------------------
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
                                                    '==================================================================================================================
                                                End If
                                            End If

                                        End If


                                End Select
                            Next
                            '......................................................................
                    End Select
                Next
            End If
        Next
    End Sub

End Class ' myPriv1
