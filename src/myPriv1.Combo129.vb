' Searches four row tables in myGlobalData for a position v20 that heads a chain of linked rows,
' and on the first chain found stores v20 in myGlobalData.vPozicIgrok and sets vFlag3 to 1. With n
' = 2 it walks the vPozicIgrok20/15/24/27 tables and with n = 1 the vPozicProtivnik ones; the
' joins are the same in both and only the myGlobalData.f2 tests differ. The join links 20-row
' column 0 to 15-row column 0, then 15-row columns 1 and 2 to 27-row column 0, then 27-row columns
' 1 and 2 to 24-row column 0, filtering at every level. The method returns at once on success, so
' table row order decides which position is chosen. If no chain completes, vPozicIgrok and vFlag3
' are left as they were. Each vNum… count is used as its loop bound, so it must not exceed the
' rows in its table.
Partial Public Class myPriv1

    ''' <summary>
    ''' n only selects the table set: 2 and 1 pick a branch, and any other value falls through both
    ''' Ifs and returns without reading anything. The result is given only through
    ''' myGlobalData.vPozicIgrok and vFlag3, not through a return value.
    ''' </summary>
    Private Sub fCombo129(ByVal n As Integer)

        Dim v15, v24, v27, v20, r27 As Integer

        Dim v, vCell2, vCell1, vCell3 As Integer

        Dim vNumPoz15, vNumPoz15A_B, vNumPoz15A_B2, vNumPoz24, vNumPoz15_24, vNumPoz15A_BMinus24 As Integer

        ' Several locals are reused across loop levels: vCell1, vCell2, vCell3, v, vNumPoz15 and
        ' vNumPoz15A_BMinus24 are loaded from an outer row and then overwritten by an inner one,
        ' so what they hold depends on how deep the loops are.
        Dim vPoz27_4, vPoz24_0, vPoz24_1, vPoz24_2, vPoz24_3, vPoz24_5, vNumPoz37 As Integer


        If n = 2 Then

            ' Each 20-row is a candidate, and its column 0 (v20) is the value stored on success; a
            ' count of zero makes the loop run no times.
            For r20 = 0 To myGlobalData.vNumPozicIgrok20 - 1

                v20 = myGlobalData.vPozicIgrok20(r20, 0) : vCell1 = myGlobalData.vPozicIgrok20(r20, 1)
                vCell2 = myGlobalData.vPozicIgrok20(r20, 3) : vCell3 = myGlobalData.vPozicIgrok20(r20, 4)
                ' In the If below, VB's And does not short-circuit, so fNotToLoseAdvantage is
                ' called for every row even when fPosRoundPos fails.
                v = myGlobalData.vPozicIgrok20(r20, 5)

                ' This check uses vCell1 from the 20-table row. Inside the r27 loop that
                ' variable is overwritten with 27-table values, so it must not be re-read here
                ' expecting the outer row.
                If myGlobalData.f2.fPosRoundPos(v20, vCell1) And myGlobalData.f2.fNotToLoseAdvantage(vCell1) Then

                    ' The whole 15-table is scanned, so several 15-rows may share v20 and each is
                    ' tried in turn until one completes a chain.
                    For r15 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                        v15 = myGlobalData.vPozicIgrok15(r15, 0)

                        If v15 = v20 Then

                            ' vNumPoz15 starts equal to v20; once a 27-row matches it is replaced
                            ' by a partner column, and the next matching 15-row reloads it.
                            vNumPoz15 = myGlobalData.vPozicIgrok15(r15, 0)
                            vNumPoz15A_B = myGlobalData.vPozicIgrok15(r15, 1) : vNumPoz15A_B2 = myGlobalData.vPozicIgrok15(r15, 2)
                            vNumPoz15_24 = myGlobalData.vPozicIgrok15(r15, 6) : vNumPoz15A_BMinus24 = myGlobalData.vPozicIgrok15(r15, 7)
                            vNumPoz24 = myGlobalData.vPozicIgrok15(r15, 3)

                            ' Columns 6 and 7 of the 15-row must both fail fAdvantage_loss, or the
                            ' whole 27-level search for this row is skipped.
                            If Not (myGlobalData.f2.fAdvantage_loss(vNumPoz15_24)) And Not (myGlobalData.f2.fAdvantage_loss(vNumPoz15A_BMinus24)) Then

                                For r27 = 0 To (myGlobalData.vNumPozicIgrok27 - 1)

                                    v27 = myGlobalData.vPozicIgrok27(r27, 0)

                                    ' A 27-row links to this 15-row when its column 0 equals
                                    ' either column 1 or column 2, so one of the two partner
                                    ' blocks below will set v to 1.
                                    If v27 = vNumPoz15A_B Or v27 = vNumPoz15A_B2 Then

                                        v = myGlobalData.vPozicIgrok27(r27, 0)
                                        vCell1 = myGlobalData.vPozicIgrok27(r27, 1)
                                        vCell2 = myGlobalData.vPozicIgrok27(r27, 2)
                                        vCell3 = myGlobalData.vPozicIgrok27(r27, 3)
                                        vPoz27_4 = myGlobalData.vPozicIgrok27(r27, 4)

                                        ' Example: with vNumPoz24 = 6 (15-row column 3), a 27-row
                                        ' with 6 in column 3 or column 4 is dropped, while columns
                                        ' 3 = 2 and 4 = 8 pass.
                                        If (Not vCell3 = vNumPoz24 And Not vPoz27_4 = vNumPoz24) Then

                                            ' Here v is only a "partner chosen" marker. When both
                                            ' follow-ups are equal, the first block wins. For
                                            ' example, with vNumPoz15A_B = 5, vNumPoz15A_B2 = 9 and
                                            ' v27 = 9, vNumPoz15 becomes 5.
                                            v = 0

                                            If v = 0 Then

                                                If v27 = vNumPoz15A_B Then
                                                    vNumPoz15 = vNumPoz15A_B2
                                                    v = 1
                                                End If

                                            End If

                                            If v = 0 Then

                                                If v27 = vNumPoz15A_B2 Then
                                                    vNumPoz15 = vNumPoz15A_B
                                                    v = 1
                                                End If

                                            End If

                                            If v = 1 Then

                                                If Not (myGlobalData.f2.fAdvantage_loss(vNumPoz15)) Then


                                                    ' Every 24-row is tried; a rejected row does not end
                                                    ' the loop, so a later row can still complete the
                                                    ' chain.
                                                    For r24 = 0 To myGlobalData.vNumPozicIgrok24 - 1

                                                        v24 = myGlobalData.vPozicIgrok24(r24, 0)

                                                        ' The 24-row must start at one of the two positions
                                                        ' taken from the 27-row, either vCell1 or
                                                        ' vCell2.
                                                        If v24 = vCell1 Or v24 = vCell2 Then

                                                            ' Column 4 overwrites vNumPoz15A_BMinus24, whose
                                                            ' 15-level test has already been done; the next
                                                            ' 15-row reloads it before that test runs again.
                                                            vPoz24_1 = myGlobalData.vPozicIgrok24(r24, 1)
                                                            vNumPoz15A_BMinus24 = myGlobalData.vPozicIgrok24(r24, 4)
                                                            vPoz24_5 = myGlobalData.vPozicIgrok24(r24, 5)
                                                            vPoz24_2 = myGlobalData.vPozicIgrok24(r24, 2)
                                                            vPoz24_3 = myGlobalData.vPozicIgrok24(r24, 3)
                                                            vPoz24_0 = myGlobalData.vPozicIgrok24(r24, 0)

                                                            ' The empty branch skips a 24-row whose columns 2
                                                            ' and 3 hold the same pair as vCell3 and vPoz27_4
                                                            ' in either order. For example, with vCell3 = 3
                                                            ' and vPoz27_4 = 7, both (3, 7) and (7, 3) are
                                                            ' skipped.
                                                            If (vPoz24_2 = vCell3 And vPoz24_3 = vPoz27_4) Or
                                                                (vPoz24_2 = vPoz27_4 And vPoz24_3 = vCell3) Then
                                                            ElseIf Not (vNumPoz15 = vPoz24_1) And Not (myGlobalData.f2.fAdvantage_loss(vPoz24_1)) Then
                                                                ' This picks the other member of the pair (vCell1,
                                                                ' vCell2) into vNumPoz37, in the same way as
                                                                ' the partner choice above.
                                                                v = 0

                                                                ' Reaching here needs the 24-row column 1 to differ
                                                                ' from the partner vNumPoz15 chosen at the 27 level:
                                                                ' with partner 5, a row whose column 1 is 5 is
                                                                ' rejected.
                                                                If v = 0 Then
                                                                    If v24 = vCell1 Then
                                                                        vNumPoz37 = vCell2
                                                                        v = 1
                                                                    End If
                                                                End If

                                                                If v = 0 Then
                                                                    If v24 = vCell2 Then
                                                                        vNumPoz37 = vCell1
                                                                        v = 1
                                                                    End If
                                                                End If

                                                                If v = 1 Then

                                                                    ' Example: vCell1 = 4, vCell2 = 11 and v24 = 4 give
                                                                    ' vNumPoz37 = 11, which must fail fAdvantage_loss
                                                                    ' for the chain to be accepted.
                                                                    If Not (myGlobalData.f2.fAdvantage_loss(vNumPoz37)) Then

                                                                        ' Final gate: fCourseIsResolved_2(v20, 2) must hold,
                                                                        ' and Igrok must be "+" with
                                                                        ' fCheck_DangerousCagesAtDagger(v20) False, or be
                                                                        ' "0"; any other Igrok value fails. And/Or do not
                                                                        ' short-circuit, so every call here runs even when
                                                                        ' Igrok is "0".
                                                                        If myGlobalData.f2.fCourseIsResolved_2(v20, n) And ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(v20) = False) Or (myGlobalData.Igrok = "0")) Then

                                                                            ' The head of the chain (v20) is stored, not a
                                                                            ' deeper position, and Exit Sub leaves all four
                                                                            ' loops, so the first chain in r20, r15, r27, r24
                                                                            ' order is the one kept.
                                                                            myGlobalData.vPozicIgrok = v20
                                                                            vFlag3 = 1

                                                                            Exit Sub

                                                                        End If

                                                                    End If

                                                                End If

                                                            End If

                                                        End If

                                                    Next

                                                End If

                                            End If

                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next

        End If

        ' Mirrors the n = 2 block over the vPozicProtivnik tables, with the same columns and
        ' joins; only the advantage tests and the final gate differ.
        If n = 1 Then

            For r20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                v20 = myGlobalData.vPozicProtivnik20(r20, 0)
                vCell1 = myGlobalData.vPozicProtivnik20(r20, 1)
                vCell2 = myGlobalData.vPozicProtivnik20(r20, 3)
                vCell3 = myGlobalData.vPozicProtivnik20(r20, 4)
                v = myGlobalData.vPozicProtivnik20(r20, 5)

                ' Unlike n = 2, the 20-row passes when fAdvantage_prize(vCell1) is False instead
                ' of on fNotToLoseAdvantage; both calls still run because And does not
                ' short-circuit.
                If myGlobalData.f2.fPosRoundPos(v20, vCell1) And Not (myGlobalData.f2.fAdvantage_prize(vCell1)) Then

                    For r15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1


                        v15 = myGlobalData.vPozicProtivnik15(r15, 0)

                        If v15 = v20 Then

                            vNumPoz15 = myGlobalData.vPozicProtivnik15(r15, 0)
                            vNumPoz15A_B = myGlobalData.vPozicProtivnik15(r15, 1)
                            vNumPoz15A_B2 = myGlobalData.vPozicProtivnik15(r15, 2)
                            vNumPoz15_24 = myGlobalData.vPozicProtivnik15(r15, 6)
                            vNumPoz15A_BMinus24 = myGlobalData.vPozicProtivnik15(r15, 7)
                            vNumPoz24 = myGlobalData.vPozicProtivnik15(r15, 3)

                            ' From here down every advantage test is fAdvantage_prize_4Z, and a
                            ' value passes when it returns False, in the same places where n = 2
                            ' uses fAdvantage_loss.
                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(vNumPoz15_24)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vNumPoz15A_BMinus24)) Then


                                For r27 = 0 To (myGlobalData.vNumPozicProtivnik27 - 1)

                                    v27 = myGlobalData.vPozicProtivnik27(r27, 0)

                                    If v27 = vNumPoz15A_B Or v27 = vNumPoz15A_B2 Then

                                        v = myGlobalData.vPozicProtivnik27(r27, 0)
                                        vCell1 = myGlobalData.vPozicProtivnik27(r27, 1)
                                        vCell2 = myGlobalData.vPozicProtivnik27(r27, 2)
                                        vCell3 = myGlobalData.vPozicProtivnik27(r27, 3)
                                        vPoz27_4 = myGlobalData.vPozicProtivnik27(r27, 4)


                                        ' Same exclusion and partner choice as for n = 2: a 27-row
                                        ' is dropped if column 3 or 4 equals vNumPoz24, and
                                        ' otherwise vNumPoz15 becomes the 15-row column that v27
                                        ' did not match.
                                        If (Not vCell3 = vNumPoz24 And Not vPoz27_4 = vNumPoz24) Then

                                            v = 0

                                            If v = 0 Then
                                                If v27 = vNumPoz15A_B Then
                                                    vNumPoz15 = vNumPoz15A_B2
                                                    v = 1
                                                End If
                                            End If

                                            If v = 0 Then
                                                If v27 = vNumPoz15A_B2 Then
                                                    vNumPoz15 = vNumPoz15A_B
                                                    v = 1
                                                End If
                                            End If

                                            If v = 1 Then
                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(vNumPoz15)) Then

                                                    For r24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                        v24 = myGlobalData.vPozicProtivnik24(r24, 0)

                                                        If v24 = vCell1 Or v24 = vCell2 Then

                                                            vPoz24_1 = myGlobalData.vPozicProtivnik24(r24, 1)
                                                            vNumPoz15A_BMinus24 = myGlobalData.vPozicProtivnik24(r24, 4)
                                                            vPoz24_5 = myGlobalData.vPozicProtivnik24(r24, 5)
                                                            vPoz24_2 = myGlobalData.vPozicProtivnik24(r24, 2)
                                                            vPoz24_3 = myGlobalData.vPozicProtivnik24(r24, 3)
                                                            vPoz24_0 = myGlobalData.vPozicProtivnik24(r24, 0)


                                                            ' The empty Then skips a 24-row whose columns 2 and
                                                            ' 3 hold the 27-row's columns 3 and 4 in either
                                                            ' order; the nested If under Else acts like the
                                                            ' ElseIf of the n = 2 block.
                                                            If (vPoz24_2 = vCell3 And vPoz24_3 = vPoz27_4) Or (vPoz24_2 = vPoz27_4 And vPoz24_3 = vCell3) Then
                                                            Else
                                                                If Not (vNumPoz15 = vPoz24_1) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_1)) Then

                                                                    ' As for n = 2, vNumPoz37 gets whichever of the
                                                                    ' 27-row columns 1 and 2 the 24-row did not start
                                                                    ' from.
                                                                    v = 0

                                                                    If v = 0 Then
                                                                        If v24 = vCell1 Then
                                                                            vNumPoz37 = vCell2
                                                                            v = 1
                                                                        End If
                                                                    End If

                                                                    If v = 0 Then
                                                                        If v24 = vCell2 Then
                                                                            vNumPoz37 = vCell1
                                                                            v = 1
                                                                        End If
                                                                    End If

                                                                    If v = 1 Then
                                                                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(vNumPoz37)) Then

                                                                            ' Stricter than n = 2: fCourseIsResolved_2 must hold
                                                                            ' for v20 with both n (here 1) and 2 before the same
                                                                            ' Igrok test applies, and all these calls run
                                                                            ' whatever their results.
                                                                            If (myGlobalData.f2.fCourseIsResolved_2(v20, n) And myGlobalData.f2.fCourseIsResolved_2(v20, 2)) And ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(v20) = False) Or (myGlobalData.Igrok = "0")) Then

                                                                                ' The result goes to the same vPozicIgrok and vFlag3
                                                                                ' that the n = 2 branch sets, even though these rows
                                                                                ' came from the vPozicProtivnik tables.
                                                                                myGlobalData.vPozicIgrok = v20
                                                                                vFlag3 = 1

                                                                                Exit Sub

                                                                            End If

                                                                        End If
                                                                    End If


                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If

                                    End If

                                Next
                            End If

                        End If

                    Next


                End If

            Next


        End If


    End Sub


End Class
