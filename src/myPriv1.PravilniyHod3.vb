' Chooses the next move by running a long, priority-ordered chain of pattern checks. Each check
' reports success by setting the shared field vFlag3 to 1 and placing the chosen cell in
' vPozicIgrok, and the chain stops at the first success. Part of the chain runs only while vNumHod
' is 30 or less, and which part runs depends on whether Igrok is "+" or "0". Some steps get a
' candidate from f2.fComposition2 and then reject it by resetting vFlag3 to 0, so that later steps
' still run. The two private helpers at the end scan the class's precomputed cell tables (the
' numbered vPozicIgrok and vPozicProtivnik arrays) and report through the same vFlag3 and
' vPozicIgrok pair.
Partial Public Class myPriv1
    Private Sub fPravilniyHod3()

        ' vFlag3 must start at 0 because every step below is judged by it. A leftover 1 from an
        ' earlier move would end the search at once with a stale vPozicIgrok.
        vFlag3 = 0
        ' Checks run in priority order, and the first one that sets vFlag3 to 1 decides the move.
        ' fCourse_Double_FineTuning is tried here with argument 1 and again further down with 0.
        fCourse_Double_FineTuning(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fProtection_Against_Double_FineTuning_Protivnik_3()
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fProtection_Against_Double_FineTuning_Protivnik(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If

        ' Only when vFlagF is 1 does the 0-argument variant get this early slot. Otherwise it
        ' waits until after the crossing checks further down.
        If vFlagF = 1 Then
            fCourse_Double_FineTuning(0)
            If vFlag3 = 1 Then
                Exit Sub
            End If
        End If

        ' Opening patterns for the "+" side are tried only up to move 30, in the order listed.
        If vNumHod <= 30 And Igrok = "+" Then
            f22_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3Z_FineTuning()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3Z_22_Advantage_prize()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f4Z_Advantage_prize()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f4Z_Advantage_prize_2()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f4Z_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
        End If

        ' The "0" side has its own opening list under the same move limit. This block and the one
        ' above never both run, because Igrok holds a single value.
        If vNumHod <= 30 And Igrok = "0" Then
            f3_2_2_Overlapping_2()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3_2_2_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f2_Advantage_prize()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3_3_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3_2_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3Z_2_2_Closing()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f4Z_2_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f3_3Z_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f2_Advantage_prize_2()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f2_2_3Z_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            ' Inside the "0" opening list, f2_2_Overlapping_2 is tried only in the first three
            ' moves.
            If vNumHod <= 3 Then
                f2_2_Overlapping_2()
                If vFlag3 = 1 Then
                    Exit Sub
                End If
            End If
            f12_22_32_3Z_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
            f2_2_Overlapping()
            If vFlag3 = 1 Then
                Exit Sub
            End If
        End If

        ' Each of these pattern checks is tried with argument 2 first and then with 1, so the 2
        ' variant takes priority when both would match.
        fDagger33_3_Plus_3_And_3Z_Plus_3Z_Advantage_prize(2)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fDagger33_3_Plus_3_And_3Z_Plus_3Z_Advantage_prize(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If

        fCombo104(2)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fCombo104(1)
        If vFlag3 = 1 Then
            Exit Sub
        End If

        f3Z_Igrok_BB_Protivnik_3_Igrok()
        If vFlag3 = 1 Then
            Exit Sub
        End If

        ' The player's tables are used when Igrok is "0" and the opponent's tables when it is "+".
        ' In both cases the result goes to vPozicIgrok.
        If Igrok = "0" Then
            If vNumPozicIgrok10 > 0 Then
                ' Column 0 of the 2D table is copied into the 1D buffer vPozicIgrok11 so it can be
                ' passed to fComposition2, and the buffer's count is set to the source count.
                fCopyMass1_2DInMass2_1D(vPozicIgrok10, 0, vPozicIgrok11, vNumPozicIgrok10)
                vNumPozicIgrok11 = vNumPozicIgrok10
                If vFlag3 = 0 Then
                    ' vFlag3 is passed into the call, and the code that follows reads vFlag3 to
                    ' learn whether a cell was found.
                    vPozicIgrok = f2.fComposition2(vPozicIgrok2, vPozicIgrok11, 2, vFlag3)
                End If
                If vFlag3 = 1 Then
                    ' A found cell is kept only when fDetermPosInMass2D returns True. Otherwise
                    ' vPozicIgrok is restored to -1 and vFlag3 to 0, which drops the candidate so
                    ' the later checks still run.
                    If fDetermPosInMass2D(vPozicIgrok10, 0, 1, vNumPozicIgrok10) Then
                        Exit Sub
                    End If
                    vPozicIgrok = -1
                    vFlag3 = 0
                End If
                ' This line is reached only when no move was accepted in this block, because
                ' acceptance leaves through the Exit Sub above.
                fToCleanMass2D(vPozicIgrok11, vNumPozicIgrok11)
            End If
        End If
        If Igrok = "+" Then
            If vNumPozicProtivnik10 > 0 Then
                fCopyMass1_2DInMass2_1D(vPozicProtivnik10, 0, vPozicProtivnik11, vNumPozicProtivnik10)
                vNumPozicProtivnik11 = vNumPozicProtivnik10
                If vFlag3 = 0 Then
                    vPozicIgrok = f2.fComposition2(vPozicProtivnik2, vPozicProtivnik11, 2, vFlag3)
                End If
                If vFlag3 = 1 Then
                    If fDetermPosInMass2D(vPozicProtivnik10, 0, 1, vNumPozicProtivnik10) Then
                        Exit Sub
                    End If
                    vPozicIgrok = -1
                    vFlag3 = 0
                End If
                fToCleanMass2D(vPozicProtivnik11, vNumPozicProtivnik11)
            End If
        End If


        ' vFlagPos12 must be reset because fCrossing3Z3Igrok reports through it and through vPos1
        ' and vPos2, which are class fields rather than return values.
        vFlagPos12 = 0
        fCrossing3Z3Igrok()
        If vFlagPos12 = 1 Then
            If vFlag3 = 0 Then
                ' The two crossing cells are tried in order, vPos1 first. Each is taken only if
                ' fSearchInMass finds it in the opponent's list vPozicProtivnik1.
                vPozicIgrok = fSearchInMass(vPos1, vPozicProtivnik1, vNumPozicProtivnik1, vFlag3)
            End If
            If vFlag3 = 1 Then
                Exit Sub
            End If
            If vFlag3 = 0 Then
                vPozicIgrok = fSearchInMass(vPos2, vPozicProtivnik1, vNumPozicProtivnik1, vFlag3)
            End If
            If vFlag3 = 1 Then
                Exit Sub
            End If

        End If

        ' This mirrors the step above: the crossing cells from fCrossing3Z3Protivnik are looked up
        ' in the player's own list vPozicIgrok1.
        vFlagPos12 = 0
        fCrossing3Z3Protivnik()
        If vFlagPos12 = 1 Then
            If vFlag3 = 0 Then
                vPozicIgrok = fSearchInMass(vPos1, vPozicIgrok1, vNumPozicIgrok1, vFlag3)
            End If
            If vFlag3 = 1 Then
                Exit Sub
            End If
            If vFlag3 = 0 Then
                vPozicIgrok = fSearchInMass(vPos2, vPozicIgrok1, vNumPozicIgrok1, vFlag3)
            End If
            If vFlag3 = 1 Then
                Exit Sub
            End If

        End If


        fCourse_Double_FineTuning(0)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' This uses the same copy-into-buffer pattern as above, but any cell that fComposition2
        ' finds with vPozicIgrok25 is accepted without a further check.
        If vNumPozicIgrok29 > 0 Then
            fCopyMass1_2DInMass2_1D(vPozicIgrok29, 0, vPozicIgrok11, vNumPozicIgrok29)
            vNumPozicIgrok11 = vNumPozicIgrok29
            If vFlag3 = 0 Then
                vPozicIgrok = f2.fComposition2(vPozicIgrok11, vPozicIgrok25, 2, vFlag3)
            End If
            If vFlag3 = 1 Then
                Exit Sub
            End If
            fToCleanMass2D(vPozicIgrok11, vNumPozicIgrok11)
        End If

        f33_K3_2_Without_advantage_loss()
        If vFlag3 = 1 Then
            Exit Sub
        End If

        If vFlag3 = 0 Then
            ' The first composition result is accepted as is. The second, from the next call, has
            ' to pass the dagger check below.
            vPozicIgrok = f2.fComposition2(vPozicIgrok1, vPozicIgrok25, 2, vFlag3)
        End If
        If vFlag3 = 1 Then
            Exit Sub
        End If
        If vFlag3 = 0 Then
            vPozicIgrok = f2.fComposition2(vPozicProtivnik1, vPozicIgrok3, 2, vFlag3)
        End If
        ' And binds tighter than Or, so this reads as Igrok = "0" Or (Igrok = "+" And not
        ' dangerous), which means a found cell is always accepted for "0". Or and And do not
        ' short-circuit, so fCheck_DangerousCagesAtDagger is called even when Igrok is "0".
        If (Igrok = "0" Or Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vPozicIgrok)) Then
            If vFlag3 = 1 Then
                Exit Sub
            End If
        Else
            ' For "+" with a dangerous cell, the candidate is discarded by clearing vFlag3.
            ' vPozicIgrok keeps the rejected value until a later step overwrites it.
            vFlag3 = 0
        End If

        ' fCourse_FineTuning is tried with -1 here and with 0 after the next few checks.
        fCourse_FineTuning(-1)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        fProtection_Against_Double_FineTuning_Protivnik(0)
        If vFlag3 = 1 Then
            Exit Sub
        End If
        If vFlag3 = 0 Then
            vPozicIgrok = f2.fComposition2(vPozicProtivnik1, vPozicProtivnik25, 2, vFlag3)
        End If
        If vFlag3 = 1 Then
            Exit Sub
        End If

        fF3Z_12_1_32_Plus_12_22_Plus_1_22_32(2)
        If vFlag3 = 1 Then
            Exit Sub
        End If

        fCourse_FineTuning(0)
        If vFlag3 = 1 Then
            Exit Sub
        End If


        fCombo4(2)
        If vFlag3 = 1 Then
            Exit Sub
        End If

        fCrossing_3Z_3_2()
        If vFlag3 = 1 Then
            Exit Sub
        End If

        ' When no step in the chain sets vFlag3, the sub ends with vFlag3 still 0.
        f4ZIgrok_3Protivnik()
        If vFlag3 = 1 Then
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Picks a cell that appears both in a pair row of vPozicIgrok20 (columns 0 and 1) and in the
    ''' opponent list vPozicProtivnik2. The cell must pass f2.fCourseIsResolved with argument 2, and
    ''' the other cell of the pair must pass f2.fNotToLoseAdvantage. Example: with pair row (12, 13)
    ''' and 13 in the opponent list, 13 is the candidate and 12 is the cell passed to
    ''' fNotToLoseAdvantage.
    ''' </summary>
    Private Sub f4ZIgrok_3Protivnik()
        ' vvi, vvj, vPos1, vPos2 and vPos1_1 are class fields, not locals, so this overwrites the
        ' vPos1 and vPos2 left by the crossing steps. Nothing after this call in fPravilniyHod3
        ' reads them.
        For vvi = 0 To vNumPozicIgrok20 - 1
            vPos1 = vPozicIgrok20(vvi, 0)
            vPos2 = vPozicIgrok20(vvi, 1)
            For vvj = 0 To vNumPozicProtivnik2 - 1
                vPos1_1 = vPozicProtivnik2(vvj)
                Select Case vPos1_1
                    Case vPos1, vPos2
                        If vPos1_1 = vPos1 Then
                            ' Both operands of And are evaluated, so fCourseIsResolved runs even
                            ' when fNotToLoseAdvantage is False. If the two cells of a pair are
                            ' equal, both branches test the same shared cell.
                            If f2.fNotToLoseAdvantage(vPos2, -1, -1, 0) And f2.fCourseIsResolved(vPos1_1, 2) Then
                                vPozicIgrok = vPos1_1
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                        If vPos1_1 = vPos2 Then
                            If f2.fNotToLoseAdvantage(vPos1, -1, -1, 0) And f2.fCourseIsResolved(vPos1_1, 2) Then
                                vPozicIgrok = vPos1_1
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Works in two passes, first over the player's vPozicIgrok27 rows and then over the opponent's
    ''' vPozicProtivnik27 rows. Each row's column-0 cell is matched with a 15-table row on the same
    ''' cell whose columns 3 to 5 share no value with the 27 row's columns 3 and 4. It is then
    ''' matched with a 24-table row on that cell whose columns 2 and 3 avoid all of those values.
    ''' </summary>
    Private Sub fCrossing_3Z_3_2()
        ' These locals shadow class fields with the same names, so vPos1 and vPos2 as seen by
        ' fPravilniyHod3 are not changed here. vPos3_1 is not declared locally, so it is the class
        ' field.
        Dim vi, vj, vk, vk1, vFlag, vFlag1, vFlag2, vPos, vMainCage, vPos1, vPos2, vPos3, vPos4, vPos5, vPos6, vPos7 As Integer
        Dim vPos8, vPos9, vPos10, vPos11, vPos12 As Integer
        For vi = 0 To vNumPozicIgrok27 - 1
            Dim vPos0 As Integer
            vPos0 = vPozicIgrok27(vi, 0)
            vFlag = 0
            vMainCage = -1

            For vj = 0 To vNumPozicIgrok15 - 1
                vPos1 = vPozicIgrok15(vj, 0)
                Select Case vPos1
                    Case vPos0
                        ' Worked example: a 27 row with cell 40 and columns 3 and 4 equal to 1 and
                        ' 2 matches a 15 row (40, _, _, 5, 6, 7), because none of 5, 6 or 7 is 1
                        ' or 2. vMainCage becomes 40 and vPos10 becomes 5, and only the first such
                        ' 15 row is used.
                        If vPozicIgrok15(vj, 3) <> vPozicIgrok27(vi, 3) And vPozicIgrok15(vj, 3) <> vPozicIgrok27(vi, 4) And
                          vPozicIgrok15(vj, 4) <> vPozicIgrok27(vi, 3) And vPozicIgrok15(vj, 4) <> vPozicIgrok27(vi, 4) And
                        vPozicIgrok15(vj, 5) <> vPozicIgrok27(vi, 3) And vPozicIgrok15(vj, 5) <> vPozicIgrok27(vi, 4) Then
                            vFlag = vFlag + 1
                            vMainCage = vPos1
                            vPos10 = vPozicIgrok15(vj, 3)
                            Exit For
                        End If
                End Select
            Next

            If vFlag <> 0 Then
                For vj = 0 To vNumPozicIgrok24 - 1
                    vPos1 = vPozicIgrok24(vj, 0)
                    ' Continuing the example, a 24 row (40, 55, 8, 9) passes because 8 and 9
                    ' differ from 5, 1 and 2. That makes 55 the cell vPos that is tested below.
                    If vMainCage = vPos1 And vPos10 <> vPozicIgrok24(vj, 2) And vPos10 <> vPozicIgrok24(vj, 3) _
                        And vPozicIgrok27(vi, 3) <> vPozicIgrok24(vj, 2) And vPozicIgrok27(vi, 3) <> vPozicIgrok24(vj, 3) _
                    And vPozicIgrok27(vi, 4) <> vPozicIgrok24(vj, 2) And vPozicIgrok27(vi, 4) <> vPozicIgrok24(vj, 3) Then
                        vFlag = vFlag + 1
                        vPos = vPozicIgrok24(vj, 1)
                        ' vPos0 is set to vMainCage, which equals its old value, so the move
                        ' finally chosen is the matched column-0 cell and not vPos.
                        vPos0 = vPos1
                        vFlag1 = 0
                        ' When vPos fails fNotToLoseAdvantage, this 24 row leads to no move and
                        ' the loop goes on to the next one.
                        If f2.fNotToLoseAdvantage(vPos, -1, -1, 0) = False Then
                            vFlag1 = 1
                        Else
                            ' For each opponent 27 row whose columns 0 to 2 include vPos, the
                            ' opponent 15 rows on those three cells are searched for two rows that
                            ' share a value in column 1 or 2 but differ in column 3. If vPos is
                            ' the column-0 cell of either of those rows, vFlag1 becomes 1 and the
                            ' candidate is dropped.
                            For vk = 0 To vNumPozicProtivnik27 - 1
                                vPos1 = vPozicProtivnik27(vk, 0)
                                vPos2 = vPozicProtivnik27(vk, 1)
                                vPos3 = vPozicProtivnik27(vk, 2)
                                vFlag2 = 0
                                Select Case vPos
                                    Case vPos1, vPos2, vPos3
                                        vFlag2 = 1
                                End Select
                                If vFlag2 = 0 Then
                                    Continue For
                                End If

                                ' vFlag is reused here as a 0, 1, 2 counter for the opponent rows.
                                ' Its earlier value has already been read by the If vFlag <> 0
                                ' test.
                                vFlag = 0
                                vPos3_1 = -1
                                For vk1 = 0 To vNumPozicProtivnik15 - 1
                                    vPos4 = vPozicProtivnik15(vk1, 0)
                                    ' Later rows with the same column-0 cell as the first match
                                    ' are skipped, so the second matching row must sit on a
                                    ' different cell.
                                    If vPos4 = vPos3_1 Then
                                        Continue For
                                    End If
                                    Select Case vPos4
                                        Case vPos1, vPos2, vPos3
                                            If vFlag = 0 Then
                                                vFlag = vFlag + 1
                                                If vFlag = 1 Then
                                                    vPos3_1 = vPos4
                                                    vPos5 = vPozicProtivnik15(vk1, 1)
                                                    vPos6 = vPozicProtivnik15(vk1, 2)
                                                    vPos7 = vPozicProtivnik15(vk1, 0)
                                                    vPos12 = vPozicProtivnik15(vk1, 3)
                                                End If
                                            ElseIf vFlag = 1 Then
                                                If (vPos5 = vPozicProtivnik15(vk1, 1) Or vPos6 = vPozicProtivnik15(vk1, 1) Or
                                                            vPos5 = vPozicProtivnik15(vk1, 2) Or vPos6 = vPozicProtivnik15(vk1, 2)) And
                                                vPos12 <> vPozicProtivnik15(vk1, 3) Then
                                                    vFlag = vFlag + 1
                                                    If vFlag = 2 Then
                                                        vPos8 = vPozicProtivnik15(vk1, 1)
                                                        vPos9 = vPozicProtivnik15(vk1, 2)
                                                        vPos11 = vPozicProtivnik15(vk1, 0)
                                                        If vPos = vPos7 Or vPos = vPos11 Then
                                                            vFlag1 = 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                    End Select
                                Next
                            Next
                            ' vFlag1 keeps its value across all opponent 27 rows, so a match in
                            ' any of them rejects vPos. When vFlag1 is 0 but fCourseIsResolved
                            ' rejects vPos0, the loop also moves on to the next 24 row.
                            If vFlag1 = 1 Then
                                Continue For
                            ElseIf vFlag1 = 0 And f2.fCourseIsResolved(vPos0, 2) Then
                                vPozicIgrok = vPos0
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' The second pass repeats the matching on the opponent's tables but skips the advantage
        ' and opponent-pair tests. It takes the opponent's matched cell itself when
        ' f2.fCourseIsResolved accepts that cell with argument 1.
        For vi = 0 To vNumPozicProtivnik27 - 1
            Dim vPos0 As Integer
            vPos0 = vPozicProtivnik27(vi, 0)
            vFlag = 0
            vMainCage = -1

            For vj = 0 To vNumPozicProtivnik15 - 1
                vPos1 = vPozicProtivnik15(vj, 0)
                Select Case vPos1
                    Case vPos0
                        If vPozicProtivnik15(vj, 3) <> vPozicProtivnik27(vi, 3) And vPozicProtivnik15(vj, 3) <> vPozicProtivnik27(vi, 4) And
                    vPozicProtivnik15(vj, 4) <> vPozicProtivnik27(vi, 3) And vPozicProtivnik15(vj, 4) <> vPozicProtivnik27(vi, 4) And
                vPozicProtivnik15(vj, 5) <> vPozicProtivnik27(vi, 3) And vPozicProtivnik15(vj, 5) <> vPozicProtivnik27(vi, 4) Then
                            vFlag = vFlag + 1
                            vMainCage = vPos1
                            vPos10 = vPozicProtivnik15(vj, 3)
                            Exit For
                        End If

                End Select
            Next
            If vFlag <> 0 Then
                For vj = 0 To vNumPozicProtivnik24 - 1
                    vPos1 = vPozicProtivnik24(vj, 0)
                    If vMainCage = vPos1 And vPos10 <> vPozicProtivnik24(vj, 2) And vPos10 <> vPozicProtivnik24(vj, 3) _
                     And vPozicProtivnik27(vi, 3) <> vPozicProtivnik24(vj, 2) And vPozicProtivnik27(vi, 3) <> vPozicProtivnik24(vj, 3) _
                    And vPozicProtivnik27(vi, 4) <> vPozicProtivnik24(vj, 2) And vPozicProtivnik27(vi, 4) <> vPozicProtivnik24(vj, 3) And
                f2.fCourseIsResolved(vPos1, 1) Then
                        vFlag = vFlag + 1
                        ' vPos1 here equals vMainCage, the column-0 cell of the matching opponent
                        ' 27 row.
                        vPozicIgrok = vPos1
                        vFlag3 = 1
                        Exit Sub

                    End If
                Next
            End If
        Next

    End Sub

End Class
