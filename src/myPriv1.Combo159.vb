' Searches precomputed position tables for a cell that starts a chain of linked records. On the
' first hit it writes that cell to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns. With n
' = 2 it walks the player's tables (vPozicIgrok20, 24 and 15) and filters values through
' fAdvantage_loss and fAdvantage_loss_2. With n = 1 it walks the opponent's tables and uses
' fAdvantage_prize_4Z and fAdvantage_prize_4Z_2 instead. Each branch joins a table-20 cell to
' table-24 records of the same cell, follows column 1 of a record into table 15, then scans table
' 24 again for either of the two cells named in that table-15 row.
Partial Public Class myPriv1

    ''' <summary>
    ''' Any n other than 1 or 2 does nothing. When no chain qualifies, vPozicIgrok and vFlag3 are
    ''' left as they were. vKlet18Virt holds the partner cell chosen in the innermost loop and is
    ''' only read after m = 1 confirms it was assigned.
    ''' </summary>
    Private Sub fCombo159(ByVal n As Integer)
        'Игрок: Промая-0. 
        'Противник: 806-24; 1306-4.
        Dim vKlet18Virt As Integer

        ' ---НС:Промая-0---
        If n = 2 Then
            ' Only the first vNumPozicIgrok20 rows are read, so a count of zero skips the whole
            ' player branch.
            Dim i As Integer
            For i = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 0 is the candidate cell that may be written out, column 1 is screened by
                ' fAdvantage_loss, and columns 3 to 5 are three side cells matched against table
                ' 24.
                Dim vKlet20Igrok As Integer = myGlobalData.vPozicIgrok20(i, 0)
                    Dim vClet20FromolPrize As Integer = myGlobalData.vPozicIgrok20(i, 1)
                    Dim vKlet20StoronaKletk1 As Integer = myGlobalData.vPozicIgrok20(i, 3)
                    Dim vKlet20StoronaKletk2 As Integer = myGlobalData.vPozicIgrok20(i, 4)
                    Dim vKlet20StoronaKletk3 As Integer = myGlobalData.vPozicIgrok20(i, 5)
                    ' Rows whose column 1 value fails fAdvantage_loss are dropped before any of
                    ' the nested scans run.
                    If Not (myGlobalData.f2.fAdvantage_loss(vClet20FromolPrize)) Then
                        Dim j As Integer
                        ' Table 24 is scanned in full for each table-20 row, so several records of
                        ' the same cell can each be tried.
                        For j = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            Dim vKlet24Igrok As Integer = myGlobalData.vPozicIgrok24(j, 0)
                            If vKlet24Igrok = vKlet20Igrok Then
                                ' In table 24, column 1 links to a table-15 cell, columns 2 and 3
                                ' are two side cells, columns 4 and 5 are screened by
                                ' fAdvantage_loss, and column 6 must be 0 in "+" mode.
                                Dim vClet24FromolIgrok3 As Integer = myGlobalData.vPozicIgrok24(j, 1)
                                Dim vKlet24FromolPrize1 As Integer = myGlobalData.vPozicIgrok24(j, 4)
                                Dim vClet24FromolPrize2 As Integer = myGlobalData.vPozicIgrok24(j, 5)
                                Dim vKlet24StoronaKletk1 As Integer = myGlobalData.vPozicIgrok24(j, 2)
                                Dim vKlet24StoronaKletk2 As Integer = myGlobalData.vPozicIgrok24(j, 3)
                                Dim vKlet24Igrok2 As Integer = myGlobalData.vPozicIgrok24(j, 0)
                                Dim vOnlyLevel3Working3 As Integer = myGlobalData.vPozicIgrok24(j, 6)
                                ' The side test accepts the pair in columns 2 and 3 when it equals
                                ' any ordered pair of two different entries from the table-20
                                ' triple, which gives six arrangements. For example, triple (5, 6,
                                ' 7) and pair (7, 5) pass through the third-first term. In VB, And
                                ' binds tighter than Or, so the last clause reads Igrok = "0" Or
                                ' (Igrok = "+" And column 6 = 0). VB's And and Or also evaluate
                                ' every operand, so both fAdvantage_loss calls run even when the
                                ' side test has already failed.
                                If (((vKlet24StoronaKletk1 = vKlet20StoronaKletk1) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk2)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk2) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk1)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk1) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk3)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk3) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk1)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk2) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk3)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk3) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk2))) And Not (myGlobalData.f2.fAdvantage_loss(vKlet24FromolPrize1)) And Not (myGlobalData.f2.fAdvantage_loss(vClet24FromolPrize2)) And ((myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+") And (vOnlyLevel3Working3 = 0)) Then
                                    Dim k As Integer
                                    ' Looks for the table-15 row whose column 0 equals the link
                                    ' taken from column 1 of the matched table-24 record.
                                    For k = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        Dim vKlet15Igrok As Integer = myGlobalData.vPozicIgrok15(k, 0)
                                        If vKlet15Igrok = vClet24FromolIgrok3 Then
                                            Dim vKlet15Virt5 As Integer = myGlobalData.vPozicIgrok15(k, 0)
                                            Dim vKlet15FromolPrize1 As Integer = myGlobalData.vPozicIgrok15(k, 1)
                                            Dim vKlet15FromolPrize2 As Integer = myGlobalData.vPozicIgrok15(k, 2)
                                            ' Columns 1 and 2 hold two cells, column 3 holds one
                                            ' side cell, and columns 6 and 7 are values screened
                                            ' by fAdvantage_loss_2.
                                            Dim vClet15Level4 As Integer = myGlobalData.vPozicIgrok15(k, 6)
                                            Dim vClet15Level5 As Integer = myGlobalData.vPozicIgrok15(k, 7)
                                            Dim vKlet15StoronaKletk3 As Integer = myGlobalData.vPozicIgrok15(k, 3)
                                            ' The table-15 side cell must differ from both side
                                            ' cells of the matched table-24 record, and neither
                                            ' level value may fail fAdvantage_loss_2.
                                            If (vKlet15StoronaKletk3 <> vKlet24StoronaKletk1) And (vKlet15StoronaKletk3 <> vKlet24StoronaKletk2) And Not (myGlobalData.f2.fAdvantage_loss_2(vClet15Level4)) And Not (myGlobalData.f2.fAdvantage_loss_2(vClet15Level5)) Then
                                                Dim l As Integer
                                                ' A second full pass over table 24, this time
                                                ' collecting records that sit on either of the two
                                                ' cells named by the table-15 row.
                                                For l = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                    Dim vKlet24Igrok3 As Integer = myGlobalData.vPozicIgrok24(l, 0)
                                                    If (vKlet24Igrok3 = vKlet15FromolPrize1) Or (vKlet24Igrok3 = vKlet15FromolPrize2) Then
                                                        Dim vClet24FromolPrize3 As Integer = myGlobalData.vPozicIgrok24(l, 1)
                                                        Dim vClet24FromolPrize4 As Integer = myGlobalData.vPozicIgrok24(l, 4)
                                                        Dim vClet24FromolPrize5 As Integer = myGlobalData.vPozicIgrok24(l, 5)
                                                        Dim vKlet24StoronaKletk4 As Integer = myGlobalData.vPozicIgrok24(l, 2)
                                                        Dim vKlet24StoronaKletk5 As Integer = myGlobalData.vPozicIgrok24(l, 3)
                                                        Dim vKlet24Igrok4 As Integer = myGlobalData.vPozicIgrok24(l, 0)
                                                        ' The empty Then branch skips any record whose side
                                                        ' pair equals the first record's pair, in either
                                                        ' order. Only other records reach the ElseIf. There,
                                                        ' both side cells must differ from the table-15 side
                                                        ' cell, and columns 1, 4 and 5 must all pass
                                                        ' fAdvantage_loss_2.
                                                        If (((vKlet24StoronaKletk4 = vKlet24StoronaKletk1) And (vKlet24StoronaKletk5 = vKlet24StoronaKletk2)) Or ((vKlet24StoronaKletk4 = vKlet24StoronaKletk2) And (vKlet24StoronaKletk5 = vKlet24StoronaKletk1))) Then
                                                        ElseIf (vKlet24StoronaKletk4 <> vKlet15StoronaKletk3) And (vKlet24StoronaKletk5 <> vKlet15StoronaKletk3) And Not (myGlobalData.f2.fAdvantage_loss_2(vClet24FromolPrize3)) And Not (myGlobalData.f2.fAdvantage_loss_2(vClet24FromolPrize4)) And Not (myGlobalData.f2.fAdvantage_loss_2(vClet24FromolPrize5)) Then
                                                            ' m picks the other cell of the table-15 pair. If
                                                            ' this record sits on the column-1 cell, vKlet18Virt
                                                            ' becomes the column-2 cell, and the reverse holds
                                                            ' too. With cells 17 and 23 and a record on 23,
                                                            ' vKlet18Virt becomes 17. If both columns hold the
                                                            ' same cell, the first test wins.
                                                            Dim m As Integer = 0
                                                            If m = 0 Then
                                                                If vKlet24Igrok3 = vKlet15FromolPrize1 Then
                                                                    vKlet18Virt = vKlet15FromolPrize2
                                                                    m = 1
                                                                End If
                                                            End If
                                                            If m = 0 Then
                                                                If vKlet24Igrok3 = vKlet15FromolPrize2 Then
                                                                    vKlet18Virt = vKlet15FromolPrize1
                                                                    m = 1
                                                                End If
                                                            End If
                                                            ' The m check keeps vKlet18Virt from being read
                                                            ' before it is set in this iteration.
                                                            If m = 1 Then
                                                                ' The partner cell must itself pass fAdvantage_loss
                                                                ' before the candidate cell is checked as a move.
                                                                If Not (myGlobalData.f2.fAdvantage_loss(vKlet18Virt)) Then
                                                                    ' fCourseIsResolved_2 receives the candidate cell
                                                                    ' and n. The grouping reads (Igrok = "+" And Not
                                                                    ' fCheck_DangerousCagesAtDagger) Or Igrok = "0", so
                                                                    ' the danger result only matters in "+" mode. Since
                                                                    ' the operators do not short-circuit, it is still
                                                                    ' called in "0" mode.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(vKlet20Igrok, n) And ((myGlobalData.Igrok = "+") And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(vKlet20Igrok)) Or (myGlobalData.Igrok = "0")) Then
                                                                        ' The first qualifying cell in loop order i, j, k, l
                                                                        ' wins. Exit Sub stops all four loops, so no later
                                                                        ' candidate can replace it.
                                                                        myGlobalData.vPozicIgrok = vKlet20Igrok
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next l
                                            End If
                                        End If
                                    Next k
                                End If
                            End If
                        Next j
                    End If
            Next i
        End If
        ' -------------------

        ' ---НС:приз4Z---
        If n = 1 Then
            ' The opponent branch repeats the same four-level join over vPozicProtivnik20, 24 and
            ' 15, with the same column layout, and reads only the counted rows of each table.
            Dim i As Integer
            For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                Dim vKlet20Igrok As Integer = myGlobalData.vPozicProtivnik20(i, 0)
                    Dim vClet20FromolPrize As Integer = myGlobalData.vPozicProtivnik20(i, 1)
                    Dim vKlet20StoronaKletk1 As Integer = myGlobalData.vPozicProtivnik20(i, 3)
                    Dim vKlet20StoronaKletk2 As Integer = myGlobalData.vPozicProtivnik20(i, 4)
                    Dim vKlet20StoronaKletk3 As Integer = myGlobalData.vPozicProtivnik20(i, 5)
                    ' A row is dropped when its column 1 value passes fAdvantage_prize_4Z, which
                    ' mirrors the fAdvantage_loss filter of the player branch.
                    If Not (myGlobalData.f2.fAdvantage_prize_4Z(vClet20FromolPrize)) Then
                        Dim j As Integer
                        ' As in the player branch, every table-24 record on the same cell is tried
                        ' in turn.
                        For j = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            Dim vKlet24Igrok As Integer = myGlobalData.vPozicProtivnik24(j, 0)
                            If vKlet24Igrok = vKlet20Igrok Then
                                Dim vClet24FromolIgrok3 As Integer = myGlobalData.vPozicProtivnik24(j, 1)
                                Dim vKlet24FromolPrize1 As Integer = myGlobalData.vPozicProtivnik24(j, 4)
                                Dim vClet24FromolPrize2 As Integer = myGlobalData.vPozicProtivnik24(j, 5)
                                Dim vKlet24StoronaKletk1 As Integer = myGlobalData.vPozicProtivnik24(j, 2)
                                Dim vKlet24StoronaKletk2 As Integer = myGlobalData.vPozicProtivnik24(j, 3)
                                Dim vKlet24Igrok2 As Integer = myGlobalData.vPozicProtivnik24(j, 0)
                                Dim vOnlyLevel3Working3 As Integer = myGlobalData.vPozicProtivnik24(j, 6)
                                ' This uses the same six-way side match and the same And-before-Or
                                ' grouping as the player branch. The column-6 flag is tied to
                                ' Protivnik mode instead of Igrok mode.
                                If (((vKlet24StoronaKletk1 = vKlet20StoronaKletk1) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk2)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk2) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk1)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk1) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk3)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk3) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk1)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk2) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk3)) Or ((vKlet24StoronaKletk1 = vKlet20StoronaKletk3) And (vKlet24StoronaKletk2 = vKlet20StoronaKletk2))) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vKlet24FromolPrize1)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vClet24FromolPrize2)) And ((myGlobalData.Protivnik = "0") Or (myGlobalData.Protivnik = "+") And (vOnlyLevel3Working3 = 0)) Then
                                    Dim k As Integer
                                    ' Follows column 1 of the matched opponent record into the
                                    ' opponent's table 15.
                                    For k = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        Dim vKlet15Igrok As Integer = myGlobalData.vPozicProtivnik15(k, 0)
                                        If vKlet15Igrok = vClet24FromolIgrok3 Then
                                            Dim vKlet15Virt5 As Integer = myGlobalData.vPozicProtivnik15(k, 0)
                                            Dim vKlet15FromolPrize1 As Integer = myGlobalData.vPozicProtivnik15(k, 1)
                                            Dim vKlet15FromolPrize2 As Integer = myGlobalData.vPozicProtivnik15(k, 2)
                                            Dim vClet15Level4 As Integer = myGlobalData.vPozicProtivnik15(k, 6)
                                            Dim vClet15Level5 As Integer = myGlobalData.vPozicProtivnik15(k, 7)
                                            Dim vKlet15StoronaKletk3 As Integer = myGlobalData.vPozicProtivnik15(k, 3)
                                            ' The table-15 side cell must differ from both side
                                            ' cells of the record, and columns 6 and 7 must not
                                            ' pass fAdvantage_prize_4Z_2.
                                            If (vKlet15StoronaKletk3 <> vKlet24StoronaKletk1) And (vKlet15StoronaKletk3 <> vKlet24StoronaKletk2) And Not (myGlobalData.f2.fAdvantage_prize_4Z_2(vClet15Level4)) And Not (myGlobalData.f2.fAdvantage_prize_4Z_2(vClet15Level5)) Then
                                                Dim l As Integer
                                                ' Second pass over the opponent's table 24 for
                                                ' records on either cell of the table-15 pair.
                                                For l = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                    Dim vKlet24Igrok3 As Integer = myGlobalData.vPozicProtivnik24(l, 0)
                                                    If (vKlet24Igrok3 = vKlet15FromolPrize1) Or (vKlet24Igrok3 = vKlet15FromolPrize2) Then
                                                        Dim vClet24FromolPrize3 As Integer = myGlobalData.vPozicProtivnik24(l, 1)
                                                        Dim vClet24FromolPrize4 As Integer = myGlobalData.vPozicProtivnik24(l, 4)
                                                        Dim vClet24FromolPrize5 As Integer = myGlobalData.vPozicProtivnik24(l, 5)
                                                        Dim vKlet24StoronaKletk4 As Integer = myGlobalData.vPozicProtivnik24(l, 2)
                                                        Dim vKlet24StoronaKletk5 As Integer = myGlobalData.vPozicProtivnik24(l, 3)
                                                        Dim vKlet24Igrok4 As Integer = myGlobalData.vPozicProtivnik24(l, 0)
                                                        ' As before, records sharing the first record's side
                                                        ' pair in either order are skipped. The ElseIf
                                                        ' screens columns 1, 4 and 5 with
                                                        ' fAdvantage_prize_4Z_2.
                                                        If (((vKlet24StoronaKletk4 = vKlet24StoronaKletk1) And (vKlet24StoronaKletk5 = vKlet24StoronaKletk2)) Or ((vKlet24StoronaKletk4 = vKlet24StoronaKletk2) And (vKlet24StoronaKletk5 = vKlet24StoronaKletk1))) Then
                                                        ElseIf (vKlet24StoronaKletk4 <> vKlet15StoronaKletk3) And (vKlet24StoronaKletk5 <> vKlet15StoronaKletk3) And Not (myGlobalData.f2.fAdvantage_prize_4Z_2(vClet24FromolPrize3)) And Not (myGlobalData.f2.fAdvantage_prize_4Z_2(vClet24FromolPrize4)) And Not (myGlobalData.f2.fAdvantage_prize_4Z_2(vClet24FromolPrize5)) Then
                                                            ' Same partner choice as the player branch. For
                                                            ' example, with pair cells 8 and 14 and a record on
                                                            ' 8, vKlet18Virt becomes 14, and m always reaches 1.
                                                            Dim m As Integer = 0
                                                            If m = 0 Then
                                                                If vKlet24Igrok3 = vKlet15FromolPrize1 Then
                                                                    vKlet18Virt = vKlet15FromolPrize2
                                                                    m = 1
                                                                End If
                                                            End If
                                                            If m = 0 Then
                                                                If vKlet24Igrok3 = vKlet15FromolPrize2 Then
                                                                    vKlet18Virt = vKlet15FromolPrize1
                                                                    m = 1
                                                                End If
                                                            End If
                                                            If m = 1 Then
                                                                ' The partner cell must not pass
                                                                ' fAdvantage_prize_4Z.
                                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(vKlet18Virt)) Then
                                                                    ' Unlike the player branch, the cell must satisfy
                                                                    ' fCourseIsResolved_2 for both n (here 1) and 2. The
                                                                    ' mode and danger test here reads Igrok, with the
                                                                    ' same grouping as in the player branch.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(vKlet20Igrok, n) And myGlobalData.f2.fCourseIsResolved_2(vKlet20Igrok, 2) And ((myGlobalData.Igrok = "+") And Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(vKlet20Igrok)) Or (myGlobalData.Igrok = "0")) Then
                                                                        ' The hit is stored in vPozicIgrok, the same field
                                                                        ' the player branch writes, and the shared vFlag3
                                                                        ' marks that a cell was found.
                                                                        myGlobalData.vPozicIgrok = vKlet20Igrok
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next l
                                            End If
                                        End If
                                    Next k
                                End If
                            End If
                        Next j
                    End If
            Next i
        End If
        ' -------------------
    End Sub

End Class
