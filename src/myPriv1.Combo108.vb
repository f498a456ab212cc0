' Searches the candidate tables for the first position that completes a four-level chain of rows.
' When one is found, it stores that position in vPozicIgrok, sets vFlag3 to 1 and returns. The n
' argument picks the side: 2 walks the vPozicIgrok20/15/27/24 tables, and 1 walks the
' vPozicProtivnik tables with the same join. Each level looks up rows by values from the row
' above: a table-20 position must match a table-15 key, that row's columns 1 and 2 select table-27
' rows, and a table-27 row's columns 1 and 2 select table-24 rows. Any n other than 1 or 2 leaves
' every shared field untouched.
Option Strict On

Partial Public Class myPriv1


    ''' <summary>
    ''' The result is passed only through shared fields. On success the routine exits at once, so
    ''' later rows in any table are never examined. On failure vFlag3 and vPozicIgrok keep whatever
    ''' values they had before the call.
    ''' </summary>
    Private Sub fCombo108(ByVal n As Integer)

        Dim vPoz1, vPoz2, vPoz3, vPoz15, vPozFree As Integer
        Dim vCheck, vCheck2 As Integer

        Dim i, j, k, l, vX15, vY15, vX20, vY20, vX24, vY24 As Integer
        Dim vKletkaType, vK1, vK2, vK3, vK2type, vK3type, vKletka15 As Integer
        Dim vX27, vY27, vPoz4_27Free, vPoz4, vPoz5, vPoz5_24_27Free, vPoz5_24, vPoz24 As Integer

        ' Player branch. VB And and Or do not short-circuit, so every f2 call in a condition runs
        ' even when an earlier operand has already decided the result.
        If n = 2 Then

            For i = 0 To vNumPozicIgrok20 - 1

                ' Column 0 is both the position reported on success and the key matched against
                ' table 15; column 1 is passed with it to fPosRoundPos.
                vPoz1 = vPozicIgrok20(i, 0)
                vX20 = vPozicIgrok20(i, 1)
                vX15 = vPozicIgrok20(i, 3)
                vY15 = vPozicIgrok20(i, 4)
                vY20 = vPozicIgrok20(i, 5)

                If f2.fPosRoundPos(vPoz1, vX20) = True And f2.fNotToLoseAdvantage(vX20, -1, -1, 0) = True Then

                    ' Linear scan: every table-15 row with the same position is tried in turn, not
                    ' just the first.
                    For j = 0 To vNumPozicIgrok15 - 1

                        ' vPoz2 is a scratch key reused at every level: here it holds the table-15
                        ' key, later the table-27 key, then the table-24 key.
                        vPoz2 = vPozicIgrok15(j, 0)

                        If vPoz2 = vPoz1 Then

                            vPoz15 = vPozicIgrok15(j, 0)
                            vK1 = vPozicIgrok15(j, 1)
                            vK2 = vPozicIgrok15(j, 2)
                            vK2type = vPozicIgrok15(j, 6)
                            vK3type = vPozicIgrok15(j, 7)
                            vKletka15 = vPozicIgrok15(j, 3)
                            vPozFree = vPozicIgrok15(j, 8)

                            ' Columns 6 and 7 must both fail fAdvantage_loss. When Igrok is "+",
                            ' column 8 must also be 0; "0" ignores it; any other Igrok value
                            ' rejects the row.
                            If f2.fAdvantage_loss(vK2type) = False And f2.fAdvantage_loss(vK3type) = False And (Igrok = "0" Or (Igrok = "+" And vPozFree = 0)) Then

                                For k = 0 To vNumPozicIgrok27 - 1

                                    vPoz2 = vPozicIgrok27(k, 0)

                                    ' A table-27 row is taken when its key equals either column 1
                                    ' or column 2 of the table-15 row.
                                    If vPoz2 = vK1 Or vPoz2 = vK2 Then


                                        vPoz3 = vPozicIgrok27(k, 0)
                                        vKletkaType = vPozicIgrok27(k, 1)

                                        vX27 = vPozicIgrok27(k, 2)
                                        vY27 = vPozicIgrok27(k, 3)
                                        vPoz4_27Free = vPozicIgrok27(k, 4)

                                        ' The table-27 key must also differ from the values in
                                        ' columns 6 and 7 of the table-15 row.
                                        If vPoz3 <> vK2type And vPoz3 <> vK3type Then

                                            ' vK3 becomes whichever of vK1 and vK2 was not
                                            ' matched. With vK1 = 5, vK2 = 9 and key 9, the first
                                            ' test fails and the second sets vK3 = 5. If vK1
                                            ' equals vK2, the first test wins and vK3 is that same
                                            ' value. vCheck always ends as 1 here, since the row
                                            ' was entered on one of the two keys.
                                            vCheck = 0

                                            If vCheck = 0 Then
                                                If vPoz2 = vK1 Then
                                                    vK3 = vK2
                                                    vCheck = 1
                                                End If
                                            End If

                                            If vCheck = 0 Then
                                                If vPoz2 = vK2 Then
                                                    vK3 = vK1
                                                    vCheck = 1
                                                End If
                                            End If

                                            If vCheck = 1 Then
                                                If f2.fAdvantage_loss(vK3) = False Then

                                                    ' Table-24 rows are matched on either column 1
                                                    ' (vKletkaType) or column 2 (vX27) of the table-27
                                                    ' row.
                                                    For l = 0 To vNumPozicIgrok24 - 1

                                                        vPoz2 = vPozicIgrok24(l, 0)
                                                        If vPoz2 = vKletkaType Or vPoz2 = vX27 Then

                                                            vPoz4 = vPozicIgrok24(l, 1)
                                                            vPoz5_24_27Free = vPozicIgrok24(l, 4)
                                                            vPoz5_24 = vPozicIgrok24(l, 5)

                                                            vX24 = vPozicIgrok24(l, 2)
                                                            vY24 = vPozicIgrok24(l, 3)
                                                            vPoz24 = vPozicIgrok24(l, 0)

                                                            ' And binds tighter than Or. The row is skipped when
                                                            ' its columns 2 and 3 equal the table-27 columns 3
                                                            ' and 4 in either order: with vY27 = 4 and
                                                            ' vPoz4_27Free = 7, both (4, 7) and (7, 4) are
                                                            ' skipped. The jump lands on Next l.
                                                            If vX24 = vY27 And vY24 = vPoz4_27Free Or vX24 = vPoz4_27Free And vY24 = vY27 Then GoTo Skip3

                                                            ' Column 1 must differ from vK3, and neither column
                                                            ' 2 nor column 3 may equal column 3 of the table-15
                                                            ' row. Columns 1, 4 and 5 must each fail
                                                            ' fAdvantage_loss_2.
                                                            If vK3 <> vPoz4 And vX24 <> vKletka15 And vY24 <> vKletka15 And f2.fAdvantage_loss_2(vPoz4) = False And f2.fAdvantage_loss_2(vPoz5_24_27Free) = False And f2.fAdvantage_loss_2(vPoz5_24) = False Then

                                                                ' Same pairing as vK3: vPoz5 is the table-27 cell
                                                                ' this row did not match on. With vKletkaType = 3,
                                                                ' vX27 = 8 and key 3, vPoz5 = 8.
                                                                vCheck2 = 0

                                                                If vCheck2 = 0 Then
                                                                    If vPoz2 = vKletkaType Then
                                                                        vPoz5 = vX27
                                                                        vCheck2 = 1
                                                                    End If
                                                                End If

                                                                If vCheck2 = 0 Then
                                                                    If vPoz2 = vX27 Then
                                                                        vPoz5 = vKletkaType
                                                                        vCheck2 = 1
                                                                    End If
                                                                End If

                                                                If vCheck2 = 1 Then
                                                                    ' vPoz5 meets the same rules as the table-27 key:
                                                                    ' fAdvantage_loss must be False, and it must differ
                                                                    ' from columns 6 and 7 of the table-15 row.
                                                                    If f2.fAdvantage_loss(vPoz5) = False And vPoz5 <> vK2type And vPoz5 <> vK3type Then

                                                                        ' Final gate on the table-20 position.
                                                                        ' fCourseIsResolved_2 must pass for the current n.
                                                                        ' When Igrok is "+", fCheck_DangerousCagesAtDagger
                                                                        ' must also return False. The call still runs when
                                                                        ' Igrok is "0", but its result is then ignored.
                                                                        If f2.fCourseIsResolved_2(vPoz1, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPoz1) = False) Or Igrok = "0") Then

                                                                            ' Only the first qualifying chain counts; Exit Sub
                                                                            ' abandons all four loops at once.
                                                                            vPozicIgrok = vPoz1

                                                                            vFlag3 = 1

                                                                            Exit Sub

                                                                        End If

                                                                    End If
                                                                End If


                                                            End If
                                                        End If
' Target of the GoTo, so a rejected table-24 row moves straight to the next one.
Skip3:
                                                    Next l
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

        ' Opponent branch: same join over the vPozicProtivnik tables. Here fAdvantage_prize must
        ' be False, and the fAdvantage_prize_4Z family stands in for the fAdvantage_loss checks.
        If n = 1 Then

            For i = 0 To vNumPozicProtivnik20 - 1

                vPoz1 = vPozicProtivnik20(i, 0)
                vX20 = vPozicProtivnik20(i, 1)
                vX15 = vPozicProtivnik20(i, 3)
                vY15 = vPozicProtivnik20(i, 4)
                vY20 = vPozicProtivnik20(i, 5)

                If f2.fPosRoundPos(vPoz1, vX20) = True And f2.fAdvantage_prize(vX20, -1, -1, 0) = False Then

                    For j = 0 To vNumPozicProtivnik15 - 1

                        vPoz2 = vPozicProtivnik15(j, 0)

                        If vPoz2 = vPoz1 Then

                            vPoz15 = vPozicProtivnik15(j, 0)
                            vK1 = vPozicProtivnik15(j, 1)
                            vK2 = vPozicProtivnik15(j, 2)
                            vK2type = vPozicProtivnik15(j, 6)
                            vK3type = vPozicProtivnik15(j, 7)
                            vKletka15 = vPozicProtivnik15(j, 3)
                            vPozFree = vPozicProtivnik15(j, 8)

                            ' The column-8 test here is governed by Protivnik rather than Igrok,
                            ' with the same "0" and "+" rules.
                            If f2.fAdvantage_prize_4Z(vK2type) = False And f2.fAdvantage_prize_4Z(vK3type) = False And (Protivnik = "0" Or (Protivnik = "+" And vPozFree = 0)) Then

                                For k = 0 To vNumPozicProtivnik27 - 1

                                    vPoz2 = vPozicProtivnik27(k, 0)

                                    If vPoz2 = vK1 Or vPoz2 = vK2 Then


                                        vPoz3 = vPozicProtivnik27(k, 0)
                                        vKletkaType = vPozicProtivnik27(k, 1)

                                        vX27 = vPozicProtivnik27(k, 2)
                                        vY27 = vPozicProtivnik27(k, 3)
                                        vPoz4_27Free = vPozicProtivnik27(k, 4)

                                        If vPoz3 <> vK2type And vPoz3 <> vK3type Then

                                            vCheck = 0

                                            If vCheck = 0 Then
                                                If vPoz2 = vK1 Then
                                                    vK3 = vK2
                                                    vCheck = 1
                                                End If
                                            End If

                                            If vCheck = 0 Then
                                                If vPoz2 = vK2 Then
                                                    vK3 = vK1
                                                    vCheck = 1
                                                End If
                                            End If

                                            If vCheck = 1 Then
                                                ' The unmatched cell vK3 must fail
                                                ' fAdvantage_prize_4Z before any table-24 row is
                                                ' examined.
                                                If f2.fAdvantage_prize_4Z(vK3) = False Then

                                                    For l = 0 To vNumPozicProtivnik24 - 1

                                                        vPoz2 = vPozicProtivnik24(l, 0)
                                                        If vPoz2 = vKletkaType Or vPoz2 = vX27 Then

                                                            vPoz4 = vPozicProtivnik24(l, 1)
                                                            vPoz5_24_27Free = vPozicProtivnik24(l, 4)
                                                            vPoz5_24 = vPozicProtivnik24(l, 5)

                                                            vX24 = vPozicProtivnik24(l, 2)
                                                            vY24 = vPozicProtivnik24(l, 3)
                                                            vPoz24 = vPozicProtivnik24(l, 0)

                                                            ' Same either-order pair skip as in the player
                                                            ' branch, jumping to Skip4.
                                                            If vX24 = vY27 And vY24 = vPoz4_27Free Or vX24 = vPoz4_27Free And vY24 = vY27 Then GoTo Skip4

                                                            ' Mirrors the player-branch filter, using
                                                            ' fAdvantage_prize_4Z_2 on columns 1, 4 and 5.
                                                            If vK3 <> vPoz4 And vX24 <> vKletka15 And vY24 <> vKletka15 And f2.fAdvantage_prize_4Z_2(vPoz4) = False And f2.fAdvantage_prize_4Z_2(vPoz5_24_27Free) = False And f2.fAdvantage_prize_4Z_2(vPoz5_24) = False Then

                                                                vCheck2 = 0

                                                                If vCheck2 = 0 Then
                                                                    If vPoz2 = vKletkaType Then
                                                                        vPoz5 = vX27
                                                                        vCheck2 = 1
                                                                    End If
                                                                End If

                                                                If vCheck2 = 0 Then
                                                                    If vPoz2 = vX27 Then
                                                                        vPoz5 = vKletkaType
                                                                        vCheck2 = 1
                                                                    End If
                                                                End If

                                                                If vCheck2 = 1 Then
                                                                    If f2.fAdvantage_prize_4Z(vPoz5) = False And vPoz5 <> vK2type And vPoz5 <> vK3type Then

                                                                        ' Unlike the player branch, fCourseIsResolved_2 must
                                                                        ' pass for both n (here 1) and 2. The dagger test
                                                                        ' still depends on Igrok, not Protivnik.
                                                                        If f2.fCourseIsResolved_2(vPoz1, n) = True And f2.fCourseIsResolved_2(vPoz1, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPoz1) = False) Or Igrok = "0") Then

                                                                            ' A match here is written to vPozicIgrok, the same
                                                                            ' field the player branch sets.
                                                                            vPozicIgrok = vPoz1

                                                                            vFlag3 = 1

                                                                            Exit Sub

                                                                        End If

                                                                    End If
                                                                End If


                                                            End If
                                                        End If
' Target of the GoTo for rejected opponent table-24 rows.
Skip4:
                                                    Next l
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
