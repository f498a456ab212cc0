' Looks for a defensive or disruptive move by scanning position tables kept for the player (Igrok)
' or the opponent (Protivnik) and picking the first entry that passes a set of step and board
' tests. Each method reads rows of two-dimensional tables whose columns hold positions and step
' values, cross-matches them against another table, and asks f2 to judge the candidate positions.
' On the first match a method writes the chosen position to vPozicIgrok, sets vFlag3 to 1 and
' returns at once, so loop order and row order decide which move wins. The tables and their counts
' are shared class state that must be filled before these methods run. When nothing matches,
' vPozicIgrok and vFlag3 are left untouched.
Partial Public Class myPriv1
    ''' <summary>
    ''' Pairs each row of table 45 with the rows of table 24 that share its position in column 0. n
    ''' = 2 works on the Igrok tables and n = 1 on the Protivnik tables, and each branch runs only
    ''' when that side's mark is "+". Any other n does nothing.
    ''' </summary>
    Private Sub fMass45_Mass24(ByVal n As Integer)
        Dim vNomPoz5 As Integer
        Dim vNomPoz6 As Integer
        Dim vPos2_1 As Integer
        Dim vPos2_2 As Integer
        Dim vPos2_2_1 As Integer
        Dim vPos2_2_2 As Integer
        Dim vPos1 As Integer
        Dim vPos2 As Integer
        Dim vPos2_1_CurrentStep As Integer
        Dim vPos2_1_FutureStep As Integer
        Dim vPos2_2_CurrentStep As Integer
        Dim vPos2_2_FutureStep As Integer
        Dim vPos2_2_1_CurrentStep As Integer
        Dim vPos2_2_2_CurrentStep As Integer
        Dim vNomPozic24_1 As Integer
        Dim vNumPozic24_1 As Integer
        Dim vNomPozic24_2 As Integer
        Dim vNumPozic24_2 As Integer
        Dim vNomPozic45 As Integer
        Dim vNumPozic45 As Integer


        If n = 2 Then
            If Igrok = "+" Then
                ' Column 0 is the candidate position. Columns 2 and 3 hold two step values, and
                ' each is compared against the step in column 2 of every matching table-24 row.
                For vNomPoz5 = 0 To vNumPozicIgrok45 - 1
                    vPos1 = vPozicIgrok45(vNomPoz5, 0)
                    vPos2_1_CurrentStep = vPozicIgrok45(vNomPoz5, 2)
                    vPos2_2_CurrentStep = vPozicIgrok45(vNomPoz5, 3)

                    ' Linear scan of table 24 for rows whose column 0 equals the candidate.
                    ' Several rows may match, and each is tested in turn until one passes.
                    For vNomPoz6 = 0 To vNumPozicIgrok24 - 1
                        vPos1_1 = vPozicIgrok24(vNomPoz6, 0)
                        If vPos1_1 = vPos1 Then
                            vPos2_1 = vPozicIgrok24(vNomPoz6, 1)
                            vPos2_2_1 = vPozicIgrok24(vNomPoz6, 4)
                            vPos2_2_2 = vPozicIgrok24(vNomPoz6, 5)
                            vPos2_1_FutureStep = vPozicIgrok24(vNomPoz6, 2)
                            vPos2_2_1_CurrentStep = vPozicIgrok24(vNomPoz6, 3)
                            vNomPozic45 = vPozicIgrok24(vNomPoz6, 0)

                            ' The move is accepted only when all of these hold: neither table-45
                            ' step equals the table-24 step, f2 rates the candidate resolved for
                            ' side n, and fNotToLoseAdvantage holds for all three linked positions
                            ' (columns 1, 4 and 5) against that step. VB And does not
                            ' short-circuit, so every f2 call here runs even when an earlier test
                            ' is already False.
                            If _
                                (vPos2_1_CurrentStep <> vPos2_1_FutureStep) And _
                                    (vPos2_2_CurrentStep <> vPos2_1_FutureStep) And f2.fCourseIsResolved(vPos1, n) And _
                                    f2.fNotToLoseAdvantage(vPos2_1, vPos2_1_FutureStep) And _
                                    f2.fNotToLoseAdvantage(vPos2_2_1, vPos2_1_FutureStep) And _
                                    f2.fNotToLoseAdvantage(vPos2_2_2, vPos2_1_FutureStep) Then

                                ' The first passing pair wins, and returning here leaves the later
                                ' rows of both tables unchecked.
                                vPozicIgrok = vPos1
                                vFlag3 = 1 'Защита найдена
                                Exit Sub
                            End If
                        End If
                    Next vNomPoz6
                Next vNomPoz5
            End If
        End If

        ' Mirror of the branch above for the Protivnik tables, gated on Protivnik being "+".
        If n = 1 Then
            If Protivnik = "+" Then
                For vNomPoz5 = 0 To vNumPozicProtivnik45 - 1
                    vPos1 = vPozicProtivnik45(vNomPoz5, 0)
                    vPos2_1_CurrentStep = vPozicProtivnik45(vNomPoz5, 2)
                    vPos2_2_CurrentStep = vPozicProtivnik45(vNomPoz5, 3)

                    For vNomPoz6 = 0 To vNumPozicProtivnik24 - 1
                        vPos1_1 = vPozicProtivnik24(vNomPoz6, 0)
                        If vPos1_1 = vPos1 Then
                            vPos2_1 = vPozicProtivnik24(vNomPoz6, 1)
                            vPos2_2_1 = vPozicProtivnik24(vNomPoz6, 4)
                            vPos2_2_2 = vPozicProtivnik24(vNomPoz6, 5)
                            vPos2_1_FutureStep = vPozicProtivnik24(vNomPoz6, 2)
                            vPos2_2_1_CurrentStep = vPozicProtivnik24(vNomPoz6, 3)
                            vNomPozic45 = vPozicProtivnik24(vNomPoz6, 0)

                            ' Uses the same step and resolution tests as the n = 2 branch. Here,
                            ' though, each of the three linked positions must fail
                            ' fAdvantage_prize instead of passing fNotToLoseAdvantage.
                            If _
                                (vPos2_1_CurrentStep <> vPos2_1_FutureStep) And _
                                    (vPos2_2_CurrentStep <> vPos2_1_FutureStep) And f2.fCourseIsResolved(vPos1, n) And _
                                    f2.fAdvantage_prize(vPos2_1, vPos2_1_FutureStep) = False And _
                                    f2.fAdvantage_prize(vPos2_2_1, vPos2_1_FutureStep) = False And f2.fAdvantage_prize( _
                                        vPos2_2_2, vPos2_1_FutureStep) = False Then
                                ' Even in the opponent branch the result goes to vPozicIgrok, the
                                ' single output slot shared with the other methods.
                                vPozicIgrok = vPos1
                                vFlag3 = 1 'Защита найдена
                                Exit Sub
                            End If
                        End If
                    Next vNomPoz6
                Next vNomPoz5
            End If
        End If

    End Sub
    ''' <summary>
    ''' Works like fMass45_Mass24 but drives the search from table 29, whose column 1 holds a single
    ''' step. Neither branch checks the side's mark before scanning; the mark is only tested inside
    ''' the final condition.
    ''' </summary>
    Private Sub fMass29_Mass24(ByVal n As Integer)
        Dim vNomPoz5 As Integer
        Dim vNomPoz6 As Integer
        Dim vPos2_1 As Integer
        Dim vPos2_2 As Integer
        Dim vPos2_2_1 As Integer
        Dim vPos2_2_2 As Integer
        Dim vPos1 As Integer
        Dim vPos2 As Integer
        Dim vPos2_1_CurrentStep As Integer
        Dim vPos2_1_FutureStep As Integer
        Dim vPos2_2_CurrentStep As Integer
        Dim vPos2_2_FutureStep As Integer
        Dim vPos2_2_1_CurrentStep As Integer
        Dim vPos2_2_2_CurrentStep As Integer
        Dim vNomPozic24_1 As Integer
        Dim vNumPozic24_1 As Integer
        Dim vNomPozic24_2 As Integer
        Dim vNumPozic24_2 As Integer
        Dim vNomPozic29 As Integer
        Dim vNumPozic29 As Integer

        If n = 2 Then
            For vNomPoz5 = 0 To vNumPozicIgrok29 - 1
                vPos1 = vPozicIgrok29(vNomPoz5, 0)
                vPos2_1_CurrentStep = vPozicIgrok29(vNomPoz5, 1)

                ' Tested before the inner loop, so an unresolved candidate skips the whole scan of
                ' table 24.
                If f2.fCourseIsResolved(vPos1, n) Then
                    For vNomPoz6 = 0 To vNumPozicIgrok24 - 1
                        vPos1_1 = vPozicIgrok24(vNomPoz6, 0)
                        If vPos1_1 = vPos1 Then
                            vPos2_1 = vPozicIgrok24(vNomPoz6, 1)
                            vPos2_2_1 = vPozicIgrok24(vNomPoz6, 4)
                            vPos2_2_2 = vPozicIgrok24(vNomPoz6, 5)
                            vPos2_1_FutureStep = vPozicIgrok24(vNomPoz6, 2)
                            vPos2_2_1_CurrentStep = vPozicIgrok24(vNomPoz6, 3)
                            ' Always equals vPos1, since the row was picked by matching column 0.
                            ' It is passed to fCheck_2F6 below.
                            vNomPozic29 = vPozicIgrok24(vNomPoz6, 0)

                            ' Requires the table-29 step to differ from both steps of the table-24
                            ' row (columns 2 and 3). All three linked positions must also be
                            ' resolved and show no fAdvantage_loss_2. Because And binds tighter
                            ' than Or, the last clause reads Igrok = "0" Or (Igrok = "+" And
                            ' fCheck_2F6 is False). So fCheck_2F6 only decides the outcome on the
                            ' "+" side, although it is evaluated either way.
                            If _
                                (vPos2_1_CurrentStep <> vPos2_1_FutureStep) And _
                                    (vPos2_1_CurrentStep <> vPos2_2_1_CurrentStep) And f2.fCourseIsResolved( _
                                        vPos2_1, n) = True And f2.fCourseIsResolved(vPos2_2_1, n) = True And f2.fCourseIsResolved( _
                                            vPos2_2_2, n) = True And f2.fAdvantage_loss_2(vPos2_1) = False And _
                                    f2.fAdvantage_loss_2(vPos2_2_1) = False And f2.fAdvantage_loss_2(vPos2_2_2) = False And _
                                    (Igrok = "0" Or Igrok = "+" And f2.fCheck_2F6(vPos2_1, vNomPozic29) = False) Then
                                vPozicIgrok = vPos1
                                vFlag3 = 1 'Защита найдена
                                Exit Sub
                            End If
                        End If
                    Next vNomPoz6
                End If
            Next vNomPoz5
        End If

        ' Opponent mirror of the n = 2 branch, reading the Protivnik tables.
        If n = 1 Then
            For vNomPoz5 = 0 To vNumPozicProtivnik29 - 1

                vPos1 = vPozicProtivnik29(vNomPoz5, 0)
                vPos2_1_CurrentStep = vPozicProtivnik29(vNomPoz5, 1)

                If f2.fCourseIsResolved(vPos1, n) = True Then
                    For vNomPoz6 = 0 To vNumPozicProtivnik24 - 1
                        vPos1_1 = vPozicProtivnik24(vNomPoz6, 0)
                        If vPos1_1 = vPos1 Then
                            vPos2_1 = vPozicProtivnik24(vNomPoz6, 1)
                            vPos2_2_1 = vPozicProtivnik24(vNomPoz6, 4)
                            vPos2_2_2 = vPozicProtivnik24(vNomPoz6, 5)
                            vPos2_1_FutureStep = vPozicProtivnik24(vNomPoz6, 2)
                            vPos2_2_1_CurrentStep = vPozicProtivnik24(vNomPoz6, 3)
                            vNomPozic29 = vPozicProtivnik24(vNomPoz6, 0)

                            ' Unlike the n = 2 branch, no fAdvantage_loss_2 tests are made here.
                            ' The side check uses Protivnik with the same "0" Or ("+" And ...)
                            ' grouping.
                            If _
                                (vPos2_1_CurrentStep <> vPos2_1_FutureStep) And _
                                    (vPos2_1_CurrentStep <> vPos2_2_1_CurrentStep) And f2.fCourseIsResolved( _
                                        vPos2_1, n) = True And f2.fCourseIsResolved(vPos2_2_1, n) = True And f2.fCourseIsResolved( _
                                            vPos2_2_2, n) = True And _
                                    (Protivnik = "0" Or Protivnik = "+" And _
                                     f2.fCheck_2F6(vPos2_1, vNomPozic29) = False) Then
                                vPozicIgrok = vPos1
                                vFlag3 = 1 'Защита найдена
                                Exit Sub
                            End If
                        End If
                    Next vNomPoz6
                End If
            Next vNomPoz5
        End If

    End Sub
    ''' <summary>
    ''' Searches the opponent's table 26 for two different rows that share a position in column 0
    ''' but differ in column 1, where both rows' column 2 is in {1, 2, 4, 12}. The pair of column-2
    ''' values is then matched against a ranked list of patterns. With vFlag1 = 1 only ranks 0 to 6
    ''' can fire, and with vFlag1 = 0 only rank 7 can. The shared column-0 position becomes the
    ''' move.
    ''' </summary>
    Private Sub fProtection_Against_Double_FineTuning_Protivnik(ByVal vFlag1 As Integer)
        Dim i3 As Integer
        Dim iPos1_2 As Integer
        Dim iPos2_2 As Integer
        Dim iPos1_1 As Integer
        Dim iPos2_1 As Integer
        Dim vNomPozic3 As Integer
        Dim vPercent1 As Integer
        Dim vNomPoz6 As Integer
        Dim vNomPoz5 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ik As Integer
        Dim boo As Integer
        Dim iPos3_1 As Integer
        Dim iPos2_2_CurrentStep As Integer
        Dim iPos3_1_CurrentStep As Integer
        Dim iPos2_1_CurrentStep As Integer
        Dim iPos2_2_FutureStep As Integer
        Dim iPos3_1_FutureStep As Integer
        Dim iPos2_1_FutureStep As Integer
        Dim iPos1_11_FutureStep As Integer
        Dim iPos1_11_CurrentStep As Integer


        ' With an empty table there are no pairs, so the method returns without touching the
        ' outputs.
        If vNumPozicProtivnik26 <= 0 Then Exit Sub

        ' ik is the pattern rank. The whole table is rescanned for each rank, so a pair matching a
        ' lower ik beats any pair matching a higher one, whatever their row order. Example: with
        ' vFlag1 = 1, rows A and B at position P with column-2 values 4 and 1 fit only rank 5 (A
        ' first, B second). P is therefore returned only if no pair fits ranks 0 to 4.
        For ik = 0 To 7
            For vNomPoz5 = 0 To vNumPozicProtivnik26 - 1
                iPos1_2 = vPozicProtivnik26(vNomPoz5, 0)
                iPos2_2 = vPozicProtivnik26(vNomPoz5, 1)
                iPos3_1_CurrentStep = vPozicProtivnik26(vNomPoz5, 6)
                iPos2_1_FutureStep = vPozicProtivnik26(vNomPoz5, 3)
                iPos1_11_CurrentStep = vPozicProtivnik26(vNomPoz5, 2)
                Select Case iPos1_11_CurrentStep
                    Case 1, 2, 4, 12
                        For vNomPoz6 = 0 To vNumPozicProtivnik26 - 1
                            iPos1_1 = vPozicProtivnik26(vNomPoz6, 0)
                            iPos2_1 = vPozicProtivnik26(vNomPoz6, 1)
                            iPos3_1_FutureStep = vPozicProtivnik26(vNomPoz6, 6)
                            iPos2_1_CurrentStep = vPozicProtivnik26(vNomPoz6, 3)
                            iPos1_11_FutureStep = vPozicProtivnik26(vNomPoz6, 2)
                            Select Case iPos1_11_FutureStep
                                Case 1, 2, 4, 12
                                    ' Both loops cover every row, so each pair is tried in both
                                    ' orders. This matters because the patterns are not symmetric
                                    ' in the two column-2 values.
                                    If vNomPoz5 <> vNomPoz6 Then
                                        If iPos1_2 = iPos1_1 Then
                                            If iPos2_2 <> iPos2_1 Then
                                                boo = 0

                                                ' And binds tighter than Or, so this is five
                                                ' separate patterns on (first row's column 2, second
                                                ' row's column 2). Rank 1 is C_F4 or C_F5 then 4;
                                                ' rank 2 is C_F4 or C_F5 then 2; rank 4 is 4 then 2;
                                                ' rank 5 is 4 then 1; rank 6 is 2 then 1.
                                                If ik = 1 And (iPos1_11_CurrentStep = C_F4 Or iPos1_11_CurrentStep = C_F5) And _
                                                    iPos1_11_FutureStep = 4 Or ik = 2 And _
                                                    (iPos1_11_CurrentStep = C_F4 Or iPos1_11_CurrentStep = C_F5) And _
                                                    iPos1_11_FutureStep = 2 Or ik = 4 And _
                                                    iPos1_11_CurrentStep = 4 And iPos1_11_FutureStep = 2 Or ik = 5 And _
                                                    iPos1_11_CurrentStep = 4 And iPos1_11_FutureStep = 1 Or ik = 6 And _
                                                    iPos1_11_CurrentStep = 2 And iPos1_11_FutureStep = 1 Then
                                                    If vFlag1 = 1 Then
                                                        boo = 1 '2 защиты
                                                    End If
                                                End If
                                                ' Rank 7 pairs two rows that both have column 2
                                                ' equal to 1 and differ in column 6. It is the only
                                                ' pattern allowed when vFlag1 = 0.
                                                If ik = 7 And iPos1_11_CurrentStep = 1 And iPos1_11_FutureStep = 1 And _
                                                    iPos3_1_FutureStep <> iPos3_1_CurrentStep Then
                                                    If vFlag1 = 0 Then
                                                        boo = 1
                                                    End If
                                                End If
                                                ' Rank 3 pairs C_F4 or C_F5 with 1, and also
                                                ' requires f2.fPosRoundPos to return False for the
                                                ' two column-1 positions.
                                                If ik = 3 And (iPos1_11_CurrentStep = C_F4 Or iPos1_11_CurrentStep = C_F5) And _
                                                    iPos1_11_FutureStep = 1 And _
                                                    Not f2.fPosRoundPos(iPos2_2, iPos2_1) Then
                                                    If vFlag1 = 1 Then
                                                        boo = 1
                                                    End If
                                                End If

                                                ' Rank 0 needs both column-2 values to be C_F4 or
                                                ' C_F5 and the two rows to differ in column 3.
                                                If ik = 0 And (iPos1_11_CurrentStep = C_F4 Or iPos1_11_CurrentStep = C_F5) And _
                                                    (iPos1_11_FutureStep = C_F4 Or iPos1_11_FutureStep = C_F5) And _
                                                    iPos2_1_FutureStep <> iPos2_1_CurrentStep Then
                                                    If vFlag1 = 1 Then
                                                        boo = 1
                                                    End If
                                                End If

                                                ' boo is reset to 0 for every pair, so only a
                                                ' pattern tested in this pass can trigger the move.
                                                If boo = 1 Then
                                                    vPozicIgrok = iPos1_2
                                                    vFlag3 = 1 'Разрушить выигрыш
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If
                            End Select
                        Next vNomPoz6
                End Select
            Next vNomPoz5
        Next ik

    End Sub
    ''' <summary>
    ''' Takes each column-0 value of the opponent's table 30 in order and plays the first one that
    ''' also appears in column 1 of a table-26 row whose column 2 is 12. If either table is empty,
    ''' the loops do not run and the outputs stay unchanged.
    ''' </summary>
    Private Sub fProtection_4_CFineTuningN8()
        Dim vNomPoz9 As Integer
        Dim vNomPoz6 As Integer
        Dim vPercent8 As Integer
        Dim vPos2_1 As Integer
        Dim vPos1_1 As Integer

        For vNomPoz9 = 0 To vNumPozicProtivnik30 - 1
            vPercent8 = vPozicProtivnik30(vNomPoz9, 0)
            For vNomPoz6 = 0 To vNumPozicProtivnik26 - 1
                vPos2_1 = vPozicProtivnik26(vNomPoz6, 2)
                Select Case vPos2_1
                    Case 12
                        vPos1_1 = vPozicProtivnik26(vNomPoz6, 1)
                        ' Unlike the pair search above, the match is made on column 1 of table 26,
                        ' not column 0.
                        If vPos1_1 = vPercent8 Then
                            vPozicIgrok = vPercent8
                            vFlag3 = 1 'Разрушить выигрыш
                            Exit Sub
                        End If
                End Select
            Next vNomPoz6
        Next vNomPoz9
    End Sub
End Class
