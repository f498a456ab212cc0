' Searches precomputed position tables for a three-step chain of positions and, when it finds one
' that passes every advantage check, puts the chosen position in vPozicIgrok and sets vFlag3 to 1.
' Each branch walks a 20-table row, then matching rows of the 15-table twice, then matching rows
' of the 24-table, linking rows by column 0 values. Both branches have the same shape; n selects
' which family of tables and which f2 checks are used. The first chain that passes wins and ends
' the method at once. If nothing passes, or n is neither 1 nor 2, the shared fields are left as
' they were.
Partial Public Class myPriv1

    Private Sub fCombo92(ByVal n As Integer)
        'это новая версия процедуры fCombo9 при n = 1 или n = 2
        'ИГРАЕМ ЗА ДАННУЮ КАРТу, ПРОТИВНИК БЕЗЖАЛОСТНО ЕЕ РЕЖЕТ

        'Играем за n и хотим по очереди обмануть за n11 и n12

        Dim z0, z1, z2, z3, z10 As Integer
        ' All n21_* values are columns copied from rows of the 15-table. They are never reset
        ' between iterations, but each one is read only inside the same Select Case condition that
        ' assigned it on that pass.
        Dim n21_1, n21_2, n21_3, n21_4, n21_5, n21_6 As Integer
        Dim n21_7, n21_8, n21_9, n21_10, n21_11, n21_12, n21_13 As Integer
        ' n24_* and k1/k2 are columns of the current 24-table row; only n24_1..n24_3 and k1 enter
        ' the tests below.
        Dim n24_1, n24_2, n24_3, n24_4 As Integer
        Dim n11, n12, k1, k2 As Integer

        ' n = 2 branch: uses the vPozicIgrok* tables with fAdvantage_loss and fNotToLoseAdvantage.
        ' The n = 1 branch below mirrors it with the vPozicProtivnik* tables.
        If n = 2 Then
            ' A row count of 0 makes the loop run zero times (0 To -1), so nothing is changed.
            For z0 = 0 To vNumPozicIgrok20 - 1
                n11 = vPozicIgrok20(z0, 0)
                n12 = vPozicIgrok20(z0, 1)

                ' These three columns of the 20-table are overwritten by the 15-table captures
                ' before any test reads them.
                n21_5 = vPozicIgrok20(z0, 3)
                n21_6 = vPozicIgrok20(z0, 4)
                n21_7 = vPozicIgrok20(z0, 5)

                ' VB And does not short-circuit, so both f2 calls run on every row even when the
                ' first is False; changing this to AndAlso would skip the second call.
                If f2.fPosRoundPos(n11, n12) _
                    And Not (f2.fAdvantage_loss(n11)) Then

                    ' n11 is reused as the 15-table key. The 20-table value it held has already
                    ' been checked, so losing it is harmless.
                    For z1 = 0 To vNumPozicIgrok15 - 1
                        n11 = vPozicIgrok15(z1, 0)
                        ' Selects rows of the 15-table whose column 0 equals column 1 of the
                        ' current 20-table row (n12). With duplicate keys, every matching row is
                        ' tried in order.
                        Select Case n11
                            Case n12

                                n21_1 = vPozicIgrok15(z1, 0)
                                n21_2 = vPozicIgrok15(z1, 1)
                                n21_3 = vPozicIgrok15(z1, 2)

                                ' Columns 6 and 7 are the two values checked next. Column 3
                                ' (n21_6) is kept to compare with the second-level row.
                                n21_4 = vPozicIgrok15(z1, 6)
                                n21_5 = vPozicIgrok15(z1, 7)
                                n21_6 = vPozicIgrok15(z1, 3)

                        End Select
                        ' The same test is repeated so the checks run only for a row that just
                        ' filled the n21_* values, never for stale values from an earlier row.
                        Select Case n11
                            Case n12

                                If Not (f2.fAdvantage_loss(n21_4)) _
                                    And Not (f2.fAdvantage_loss(n21_5)) Then

                                    ' Second pass over the same 15-table: follows either successor
                                    ' found in columns 1 and 2 (n21_2, n21_3) of the first-level
                                    ' row.
                                    For z2 = 0 To vNumPozicIgrok15 - 1
                                        n11 = vPozicIgrok15(z2, 0)
                                        Select Case n11
                                            Case n21_2, n21_3

                                                n21_7 = vPozicIgrok15(z2, 1)
                                                n21_8 = vPozicIgrok15(z2, 2)
                                                n21_9 = vPozicIgrok15(z2, 3)

                                                ' n21_9 and n21_12 both come from column 3. n21_9 is
                                                ' used as a 24-table key, and n21_12 is compared
                                                ' with n21_6.
                                                n21_10 = vPozicIgrok15(z2, 6)
                                                n21_11 = vPozicIgrok15(z2, 7)
                                                n21_12 = vPozicIgrok15(z2, 3)

                                        End Select
                                        Select Case n11
                                            Case n21_2, n21_3

                                                ' Rejects the second-level row when its column 3
                                                ' equals the first-level row's column 3. Example:
                                                ' first row [5, 8, 9, 3, ..., 10, 11] and second row
                                                ' [9, 12, 13, 4, ..., 14, 15] pass this test, since
                                                ' 3 <> 4.
                                                If n21_6 <> n21_12 _
                                                            And Not (f2.fAdvantage_loss(n21_10)) _
                                                            And Not (f2.fAdvantage_loss(n21_11)) Then

                                                    ' The two z10 blocks pick the sibling of the
                                                    ' followed branch: reached through n21_2 gives
                                                    ' n21_13 = n21_3, and reached through n21_3 gives
                                                    ' n21_2. In the example above, n11 = 9 = n21_3, so
                                                    ' n21_13 = 8. If n21_2 = n21_3, the first block wins
                                                    ' and n21_13 equals n11.
                                                    z10 = 0
                                                    Select Case z10
                                                        Case 0
                                                            Select Case n11
                                                                Case n21_2

                                                                    n21_13 = n21_3

                                                                    z10 = 1

                                                            End Select
                                                    End Select
                                                    ' Runs only when the first block did not match. z10
                                                    ' = 1 blocks it so that equal n21_2 and n21_3 are
                                                    ' not handled twice.
                                                    Select Case z10
                                                        Case 0
                                                            Select Case n11
                                                                Case n21_3

                                                                    n21_13 = n21_2

                                                                    z10 = 1

                                                            End Select
                                                    End Select
                                                    ' Because n11 already matched n21_2 or n21_3, z10 is
                                                    ' always 1 here.
                                                    Select Case z10
                                                        Case 1
                                                            ' The sibling branch must pass the same check before
                                                            ' the third level is searched.
                                                            If Not (f2.fAdvantage_loss(n21_13)) Then
                                                                ' Third level: rows of the 24-table keyed by column
                                                                ' 2 or column 3 of the second-level row. In the
                                                                ' example, these are rows starting with 13 or 4.
                                                                For z3 = 0 To vNumPozicIgrok24 - 1
                                                                    n11 = vPozicIgrok24(z3, 0)
                                                                    Select Case n11
                                                                        Case n21_8, n21_9

                                                                            n24_1 = vPozicIgrok24(z3, 1)
                                                                            n24_2 = vPozicIgrok24(z3, 4)
                                                                            n24_3 = vPozicIgrok24(z3, 5)
                                                                            k1 = vPozicIgrok24(z3, 2)
                                                                            k2 = vPozicIgrok24(z3, 3)
                                                                            n24_4 = vPozicIgrok24(z3, 0)

                                                                    End Select
                                                                    ' Filled just above for this same row, so the n24_*
                                                                    ' values and k1 belong to the current z3 row.
                                                                    Select Case n11
                                                                        Case n21_8, n21_9

                                                                            ' Column 1 of the 24-row must differ from both
                                                                            ' checked values of the second-level row, and
                                                                            ' columns 1, 4 and 5 must each pass
                                                                            ' fNotToLoseAdvantage with k1 from column 2 and the
                                                                            ' fixed arguments -1 and 0.
                                                                            If n24_1 <> n21_10 _
                                                                                And n24_1 <> n21_11 _
                                                                                And f2.fNotToLoseAdvantage(n24_1, k1, -1, 0) _
                                                                                And f2.fNotToLoseAdvantage(n24_2, k1, -1, 0) _
                                                                                And f2.fNotToLoseAdvantage(n24_3, k1, -1, 0) Then

                                                                                ' Same sibling selection as before, one level down:
                                                                                ' n21_13 is overwritten with the other of
                                                                                ' n21_8/n21_9. In the example, reaching through 13
                                                                                ' gives n21_13 = 4.
                                                                                z10 = 0
                                                                                Select Case z10
                                                                                    Case 0
                                                                                        Select Case n11
                                                                                            Case n21_8

                                                                                                n21_13 = n21_9

                                                                                                z10 = 1

                                                                                        End Select
                                                                                End Select
                                                                                Select Case z10
                                                                                    Case 0
                                                                                        Select Case n11
                                                                                            Case n21_9

                                                                                                n21_13 = n21_8

                                                                                                z10 = 1

                                                                                        End Select
                                                                                End Select
                                                                                ' z10 is 1 here again, because n11 is known to be
                                                                                ' n21_8 or n21_9.
                                                                                Select Case z10
                                                                                    Case 1
                                                                                        ' The candidate is n11, the 24-table key.
                                                                                        ' fCourseIsResolved_2 also receives n, so it can
                                                                                        ' tell which side the search is for.
                                                                                        If f2.fCourseIsResolved_2(n11, n) _
                                                                                            And Not (f2.fAdvantage_loss(n21_13)) Then

                                                                                            ' The result is the 24-table key, which is column 2
                                                                                            ' or 3 of the second-level row, not a value from the
                                                                                            ' 20-table.
                                                                                            vPozicIgrok = n11

                                                                                            vFlag3 = 1

                                                                                            ' Leaves every loop at once, so the first chain
                                                                                            ' found in table-scan order is the one reported.
                                                                                            ' Reordering the tables changes which position is
                                                                                            ' picked.
                                                                                            Exit Sub

                                                                                        End If
                                                                                End Select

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

            Next
        End If

        ' n = 1 branch: same chain over the vPozicProtivnik* tables. The first-, second- and
        ' sibling-level checks use fAdvantage_prize_4Z in place of fAdvantage_loss.
        If n = 1 Then
            For z0 = 0 To vNumPozicProtivnik20 - 1
                n11 = vPozicProtivnik20(z0, 0)
                n12 = vPozicProtivnik20(z0, 1)

                ' As in the n = 2 branch, these columns are overwritten before they are read.
                n21_5 = vPozicProtivnik20(z0, 3)
                n21_6 = vPozicProtivnik20(z0, 4)
                n21_7 = vPozicProtivnik20(z0, 5)

                ' Both operands are evaluated on every row, as And does not short-circuit.
                If f2.fPosRoundPos(n11, n12) _
                    And Not (f2.fAdvantage_prize_4Z(n11)) Then

                    For z1 = 0 To vNumPozicProtivnik15 - 1
                        n11 = vPozicProtivnik15(z1, 0)
                        ' Matches 15-table rows whose column 0 equals column 1 of the current
                        ' 20-table row, capturing the two successors and the checked columns 6, 7
                        ' and 3.
                        Select Case n11
                            Case n12

                                n21_1 = vPozicProtivnik15(z1, 0)
                                n21_2 = vPozicProtivnik15(z1, 1)
                                n21_3 = vPozicProtivnik15(z1, 2)

                                n21_4 = vPozicProtivnik15(z1, 6)
                                n21_5 = vPozicProtivnik15(z1, 7)
                                n21_6 = vPozicProtivnik15(z1, 3)

                        End Select
                        Select Case n11
                            Case n12

                                ' Both checked columns of the first-level row must fail
                                ' fAdvantage_prize_4Z before the successors are explored.
                                If Not (f2.fAdvantage_prize_4Z(n21_4)) _
                                    And Not (f2.fAdvantage_prize_4Z(n21_5)) Then

                                    For z2 = 0 To vNumPozicProtivnik15 - 1
                                        n11 = vPozicProtivnik15(z2, 0)
                                        ' Follows each successor (columns 1 and 2 of the
                                        ' first-level row) into another pass over the same
                                        ' 15-table.
                                        Select Case n11
                                            Case n21_2, n21_3

                                                n21_7 = vPozicProtivnik15(z2, 1)
                                                n21_8 = vPozicProtivnik15(z2, 2)
                                                n21_9 = vPozicProtivnik15(z2, 3)

                                                n21_10 = vPozicProtivnik15(z2, 6)
                                                n21_11 = vPozicProtivnik15(z2, 7)
                                                n21_12 = vPozicProtivnik15(z2, 3)

                                        End Select
                                        Select Case n11
                                            Case n21_2, n21_3

                                                ' Column 3 must differ between the two levels, and
                                                ' the second-level row's columns 6 and 7 must both
                                                ' fail fAdvantage_prize_4Z.
                                                If n21_6 <> n21_12 _
                                                            And Not (f2.fAdvantage_prize_4Z(n21_10)) _
                                                            And Not (f2.fAdvantage_prize_4Z(n21_11)) Then

                                                    ' Picks the sibling of the followed successor into
                                                    ' n21_13, exactly as in the n = 2 branch.
                                                    z10 = 0
                                                    Select Case z10
                                                        Case 0
                                                            Select Case n11
                                                                Case n21_2

                                                                    n21_13 = n21_3

                                                                    z10 = 1

                                                            End Select
                                                    End Select
                                                    Select Case z10
                                                        Case 0
                                                            Select Case n11
                                                                Case n21_3

                                                                    n21_13 = n21_2

                                                                    z10 = 1

                                                            End Select
                                                    End Select
                                                    Select Case z10
                                                        Case 1
                                                            ' The sibling successor must also fail
                                                            ' fAdvantage_prize_4Z before the 24-table is
                                                            ' searched.
                                                            If Not (f2.fAdvantage_prize_4Z(n21_13)) Then
                                                                ' Third level over vPozicProtivnik24, keyed by
                                                                ' column 2 or column 3 of the second-level row.
                                                                For z3 = 0 To vNumPozicProtivnik24 - 1
                                                                    n11 = vPozicProtivnik24(z3, 0)
                                                                    Select Case n11
                                                                        Case n21_8, n21_9

                                                                            n24_1 = vPozicProtivnik24(z3, 1)
                                                                            n24_2 = vPozicProtivnik24(z3, 4)
                                                                            n24_3 = vPozicProtivnik24(z3, 5)
                                                                            k1 = vPozicProtivnik24(z3, 2)
                                                                            k2 = vPozicProtivnik24(z3, 3)
                                                                            n24_4 = vPozicProtivnik24(z3, 0)

                                                                    End Select
                                                                    Select Case n11
                                                                        Case n21_8, n21_9

                                                                            ' Here the test is negated: fAdvantage_prize must be
                                                                            ' False for columns 1, 4 and 5 with k1, -1 and 0. In
                                                                            ' the n = 2 branch, fNotToLoseAdvantage must be
                                                                            ' True.
                                                                            If n24_1 <> n21_10 _
                                                                                And n24_1 <> n21_11 _
                                                                                And Not (f2.fAdvantage_prize(n24_1, k1, -1, 0)) _
                                                                                And Not (f2.fAdvantage_prize(n24_2, k1, -1, 0)) _
                                                                                And Not (f2.fAdvantage_prize(n24_3, k1, -1, 0)) Then

                                                                                ' n21_13 becomes the other third-level key (n21_9
                                                                                ' when reached through n21_8, and the reverse) for
                                                                                ' the final check.
                                                                                z10 = 0
                                                                                Select Case z10
                                                                                    Case 0
                                                                                        Select Case n11
                                                                                            Case n21_8

                                                                                                n21_13 = n21_9

                                                                                                z10 = 1

                                                                                        End Select
                                                                                End Select
                                                                                Select Case z10
                                                                                    Case 0
                                                                                        Select Case n11
                                                                                            Case n21_9

                                                                                                n21_13 = n21_8

                                                                                                z10 = 1

                                                                                        End Select
                                                                                End Select
                                                                                Select Case z10
                                                                                    Case 1
                                                                                        ' The final acceptance uses the same
                                                                                        ' fCourseIsResolved_2 call as the n = 2 branch, with
                                                                                        ' n = 1 passed through.
                                                                                        If f2.fCourseIsResolved_2(n11, n) _
                                                                                            And Not (f2.fAdvantage_prize_4Z(n21_13)) Then

                                                                                            ' Even in this branch the result goes into
                                                                                            ' vPozicIgrok, paired with vFlag3 = 1, so callers
                                                                                            ' read one place whichever n was searched.
                                                                                            vPozicIgrok = n11

                                                                                            vFlag3 = 1

                                                                                            Exit Sub

                                                                                        End If
                                                                                End Select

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

            Next
        End If

    End Sub

End Class
