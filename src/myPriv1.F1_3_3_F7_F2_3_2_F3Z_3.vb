' Four routines scan position tables for two sides. Each runs its Igrok tables first and then its
' Protivnik tables with the same shape of logic, passing each qualifying combination of cells to
' fMass3_Mass26 with a routine code (3, 2, 10 or 12) and a side code (2 for Igrok, 1 for
' Protivnik). fF1_3_3, fF2_3_2 and fF3Z_3 match outer rows against the 24 table, and fF2_3_2 also
' matches the 15 table against itself, by comparing column 0 with the cells an outer row holds;
' fF7 checks 16-table rows against the list in table 2. In fF1_3_3, fF2_3_2 and fF3Z_3 the
' Protivnik passes use fewer or different f2 checks. fF1_3_3 and fF2_3_2 keep their running count
' and chosen cells in the class fields vCountS, vPos2_1 and vPos3_1, resetting them for each outer
' row, so after a call those fields reflect the last outer row scanned. All conditions use And/Or,
' which in Visual Basic evaluate every operand, so each f2 call in a condition runs even when an
' earlier operand is already False.
Partial Public Class myPriv1

    ''' <summary>
    ''' For each Igrok12 row, looks for two distinct 24-table rows whose column 0 is one of the
    ''' row's four cells (columns 0 to 3). When the second is found, each of the four cells that is
    ''' neither chosen cell goes to fMass3_Mass26 with code 3. Example: cells 5, 9, 14, 20 and
    ''' 24-rows starting 9, 9, 20 give vPos2_1 = 9 (the second 9 is skipped as already chosen) and
    ''' vPos3_1 = 20, then calls for 5 and 14.
    ''' </summary>
    Private Sub fF1_3_3()
        Dim Dice1 As Integer
        Dim Dice2 As Integer
        Dim Dice3 As Integer
        Dim Dice4 As Integer
        Dim DiceS1 As Integer
        Dim DiceS2 As Integer

        Dim Dice_1A1C2AS As Integer
        Dim Dice_1A2C1A1C As Integer
        Dim Dice_1A2C1A2C As Integer

        Dim Dice_1A2B1C2AS As Integer

        Dim iH As Integer
        Dim iL As Integer
        Dim iT As Integer
        Dim iS1 As Integer
        Dim iS2 As Integer

        Dim iS01 As Integer


        For iH = 0 To vNumPozicIgrok12 - 1
            Dice1 = vPozicIgrok12(iH, 0)
            Dice2 = vPozicIgrok12(iH, 1)
            Dice3 = vPozicIgrok12(iH, 2)
            DiceS1 = vPozicIgrok12(iH, 3)
            Dice4 = vPozicIgrok12(iH, 4)
            DiceS2 = vPozicIgrok12(iH, 5)

            ' The whole row is skipped when fAdvantage_loss holds for column 4 or 5; the empty
            ' Then branch is the skip.
            If f2.fAdvantage_loss(Dice4) Or f2.fAdvantage_loss(DiceS2) Then
            Else
                ' Per-row reset of the shared fields, where -1 marks no cell chosen yet; iS01 = -1
                ' likewise marks that no column 4 or 5 value has passed fAdvantage_prize.
                vCountS = 0
                vPos2_1 = -1
                vPos3_1 = -1


                iS01 = -1


                For iL = 0 To vNumPozicIgrok24 - 1
                    Dice_1A2B1C2AS = vPozicIgrok24(iL, 0)
                    ' Rows whose column 0 equals an already chosen cell are skipped, so duplicate
                    ' 24-table rows for the same cell count once.
                    If Dice_1A2B1C2AS <> vPos2_1 And Dice_1A2B1C2AS <> vPos3_1 Then
                        Select Case Dice_1A2B1C2AS
                            Case Dice1, Dice2, Dice3, DiceS1
                                iT = 1
                            Case Else
                                iT = 0
                        End Select

                        If iT <> 0 Then
                            ' Dice4 and DiceS2 are reused here for the 24-row's columns 4 and 5;
                            ' the 12-row values they held are not needed after the skip test
                            ' above.
                            Dice4 = vPozicIgrok24(iL, 4)
                            DiceS2 = vPozicIgrok24(iL, 5)
                            Dice_1A1C2AS = vPozicIgrok24(iL, 1)
                            Dice_1A2C1A2C = vPozicIgrok24(iL, 2)


                            ' Column 2 of the 24-row is the second argument for all three
                            ' fNotToLoseAdvantage checks, which cover its columns 4, 5 and 1.
                            If _
                                Not _
                                f2.fAdvantage_loss(Dice4) _
                                And Not _
                                f2.fAdvantage_loss(DiceS2) _
                                And f2.fNotToLoseAdvantage(Dice4, Dice_1A2C1A2C, -1, 0) _
                                And f2.fNotToLoseAdvantage(DiceS2, Dice_1A2C1A2C, -1, 0) _
                                And f2.fNotToLoseAdvantage(Dice_1A1C2AS, Dice_1A2C1A2C, -1, 0) _
                            Then

                                ' iS01 keeps the first column 4 or 5 value (column 4 tried first)
                                ' that satisfies fAdvantage_prize among the qualifying rows of
                                ' this Igrok12 row. Once set, it is not overwritten until the next
                                ' outer row.
                                If iS01 = -1 Then
                                    iS1 = vPozicIgrok24(iL, 4)
                                    iS2 = vPozicIgrok24(iL, 5)
                                    Dice_1A2C1A1C = vPozicIgrok24(iL, 2)


                                    If iS01 = -1 Then
                                        If f2.fAdvantage_prize(iS1, Dice_1A2C1A1C, -1, 0) Then
                                            iS01 = iS1
                                        End If
                                    End If


                                    If iS01 = -1 Then
                                        If f2.fAdvantage_prize(iS2, Dice_1A2C1A1C, -1, 0) Then
                                            iS01 = iS2
                                        End If

                                    End If
                                End If
                                ' Only the first two qualifying rows matter: the first fixes
                                ' vPos2_1, the second fixes vPos3_1 and triggers the calls, and
                                ' later matches only raise vCountS past 2.
                                vCountS = vCountS + 1
                                If vCountS = 1 Then
                                    vPos2_1 = Dice_1A2B1C2AS
                                End If
                                If vCountS = 2 Then
                                    vPos3_1 = Dice_1A2B1C2AS

                                    ' With Igrok "+" the calls need an fAdvantage_prize hit, with
                                    ' Igrok "0" they need none, and any other Igrok value makes no
                                    ' call. Dice_1A2B1C2AS equals vPos3_1 here, so both chosen
                                    ' cells are passed.
                                    If (Igrok = "+" And iS01 >= 0) Or Igrok = "0" Then
                                        If Dice1 <> vPos2_1 And Dice1 <> vPos3_1 Then
                                            Call fMass3_Mass26(Dice1, -1, 3, 2, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                        End If
                                        If Dice2 <> vPos2_1 And Dice2 <> vPos3_1 Then
                                            Call fMass3_Mass26(Dice2, -1, 3, 2, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                        End If

                                        If Dice3 <> vPos2_1 And Dice3 <> vPos3_1 Then
                                            Call fMass3_Mass26(Dice3, -1, 3, 2, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                        End If
                                        If DiceS1 <> vPos2_1 And DiceS1 <> vPos3_1 Then
                                            Call fMass3_Mass26(DiceS1, -1, 3, 2, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                        End If
                                    End If
                                End If
                            End If


                        End If
                    End If
                Next iL
            End If

        Next iH


        ' Same pairing for the Protivnik tables with side code 1, but with no loss test on the
        ' outer row and no f2 filter on each 24-row, so every matching 24-row counts.
        For iH = 0 To vNumPozicProtivnik12 - 1
            Dice1 = vPozicProtivnik12(iH, 0)
            Dice2 = vPozicProtivnik12(iH, 1)
            Dice3 = vPozicProtivnik12(iH, 2)
            DiceS1 = vPozicProtivnik12(iH, 3)

            vCountS = 0
            vPos2_1 = -1
            vPos3_1 = -1
            iS01 = -1
            For iL = 0 To vNumPozicProtivnik24 - 1
                Dice_1A2B1C2AS = vPozicProtivnik24(iL, 0)
                If Dice_1A2B1C2AS <> vPos2_1 And Dice_1A2B1C2AS <> vPos3_1 Then
                    Select Case Dice_1A2B1C2AS
                        Case Dice1, Dice2, Dice3, DiceS1

                            iT = 1
                        Case Else
                            iT = 0
                    End Select
                    If iT <> 0 Then

                        If iS01 = -1 Then
                            iS1 = vPozicProtivnik24(iL, 4)
                            iS2 = vPozicProtivnik24(iL, 5)
                            Dice_1A1C2AS = vPozicProtivnik24(iL, 2)

                            If iS01 = -1 Then
                                ' Here iS01 is set when fNotToLoseAdvantage fails for column 4 or
                                ' 5 against column 2, where the Igrok pass instead requires
                                ' fAdvantage_prize to hold.
                                If Not f2.fNotToLoseAdvantage(iS1, Dice_1A1C2AS, -1, 0) Then

                                    iS01 = iS1
                                End If
                            End If


                            If iS01 = -1 Then
                                If Not f2.fNotToLoseAdvantage(iS2, Dice_1A1C2AS, -1, 0) Then

                                    iS01 = iS2
                                End If


                            End If
                        End If

                        ' vCountS, vPos2_1 and vPos3_1 follow the same first-two rule as the Igrok
                        ' pass.
                        vCountS = vCountS + 1
                        If vCountS = 1 Then
                            vPos2_1 = Dice_1A2B1C2AS
                        End If
                        If vCountS = 2 Then
                            vPos3_1 = Dice_1A2B1C2AS

                            ' Gated by Protivnik instead of Igrok, with the same "+" and "0" rule.
                            If (Protivnik = "+" And iS01 >= 0) Or Protivnik = "0" Then
                                If Dice1 <> vPos2_1 And Dice1 <> vPos3_1 Then
                                    Call fMass3_Mass26(Dice1, -1, 3, 1, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                End If
                                If Dice2 <> vPos2_1 And Dice2 <> vPos3_1 Then
                                    Call fMass3_Mass26(Dice2, -1, 3, 1, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                End If

                                If Dice3 <> vPos2_1 And Dice3 <> vPos3_1 Then
                                    Call fMass3_Mass26(Dice3, -1, 3, 1, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                End If
                                If DiceS1 <> vPos2_1 And DiceS1 <> vPos3_1 Then
                                    Call fMass3_Mass26(DiceS1, -1, 3, 1, vPos2_1, Dice_1A2B1C2AS, -1, -1)
                                End If

                            End If
                        End If

                    End If
                End If
            Next iL

        Next iH

    End Sub

    ''' <summary>
    ''' For each 16-table row, passes column 1 with column 0 to fMass3_Mass26 under code 2 when
    ''' three conditions hold. Columns 3 and 4 must pass fNotToLoseAdvantage, column 0 must equal
    ''' column 2 or fPosRoundPos(column 2, column 0) must hold, and column 2 must be absent from the
    ''' one-dimensional table 2.
    ''' </summary>
    Private Sub fF7()
        Dim Dice1 As Integer
        Dim Dice2 As Integer
        Dim Dice3 As Integer
        Dim Dice4 As Integer
        Dim Dice5 As Integer
        Dim iH As Integer
        Dim iL As Integer
        Dim iI As Integer


        For iH = 0 To vNumPozicIgrok16 - 1
            Dice1 = vPozicIgrok16(iH, 0)
            Dice2 = vPozicIgrok16(iH, 1)
            Dice3 = vPozicIgrok16(iH, 2)

            Dice4 = vPozicIgrok16(iH, 3)
            Dice5 = vPozicIgrok16(iH, 4)

            If f2.fNotToLoseAdvantage(Dice4, -1, -1, 0) _
            And f2.fNotToLoseAdvantage(Dice5, -1, -1, 0) _
            And (Dice1 = Dice3 Or f2.fPosRoundPos(Dice3, Dice1)) Then
                ' Linear membership test of Dice3 in vPozicIgrok2. The loop runs to the end even
                ' after a hit, and an empty table leaves iI at 0 so the call goes ahead.
                iI = 0
                For iL = 0 To vNumPozicIgrok2 - 1
                    If vPozicIgrok2(iL) = Dice3 Then
                        iI = 1
                    End If
                Next iL
                If iI = 0 Then
                    Call fMass3_Mass26(Dice2, Dice1, 2, 2, Dice3, -1, -1, -1)
                End If
            End If

        Next iH

        ' The Protivnik pass applies the same checks against its own 16 and 2 tables and differs
        ' only in side code 1.
        For iH = 0 To vNumPozicProtivnik16 - 1
            Dice1 = vPozicProtivnik16(iH, 0)
            Dice2 = vPozicProtivnik16(iH, 1)
            Dice3 = vPozicProtivnik16(iH, 2)

            Dice4 = vPozicProtivnik16(iH, 3)
            Dice5 = vPozicProtivnik16(iH, 4)

            If f2.fNotToLoseAdvantage(Dice4, -1, -1, 0) _
            And f2.fNotToLoseAdvantage(Dice5, -1, -1, 0) _
            And (Dice1 = Dice3 Or f2.fPosRoundPos(Dice3, Dice1)) Then
                iI = 0
                For iL = 0 To vNumPozicProtivnik2 - 1
                    If vPozicProtivnik2(iL) = Dice3 Then
                        iI = 1
                    End If
                Next iL
                If iI = 0 Then
                    Call fMass3_Mass26(Dice2, Dice1, 2, 1, Dice3, -1, -1, -1)
                End If
            End If

        Next iH
    End Sub

    ''' <summary>
    ''' Runs a side only when that side's flag is "0". For each 15-table row it finds the first
    ''' 24-table row that passes the filters and whose column 0 is one of the row's three cells
    ''' (columns 0 to 2); that cell becomes vPos2_1. Other 15-table rows led by another of those
    ''' cells are then paired with it, and their columns 1 and 2 go to fMass3_Mass26 with code 10.
    ''' </summary>
    Private Sub fF2_3_2()

        Dim Dice4 As Integer
        Dim Dice5 As Integer

        Dim Dice_1C2B1A2B1AC As Integer
        Dim Dice_1C2B1A1C1B As Integer
        Dim Dice_1A2B1C_VSK_CAG As Integer

        Dim Dice41 As Integer
        Dim Dice42 As Integer

        Dim iH As Integer
        Dim iL As Integer
        Dim iint As Integer
        Dim Dice_1A2B1C_VSK As Integer

        If Igrok = "0" Then

            For iH = 0 To vNumPozicIgrok15 - 1
                Dice_1A2B1C_VSK = vPozicIgrok15(iH, 0)
                Dice41 = vPozicIgrok15(iH, 1)
                Dice42 = vPozicIgrok15(iH, 2)
                Dice4 = vPozicIgrok15(iH, 6)
                Dice5 = vPozicIgrok15(iH, 7)

                ' Rows with fAdvantage_loss on column 6 or 7 are skipped entirely.
                If f2.fAdvantage_loss(Dice4) Or f2.fAdvantage_loss(Dice5) Then
                Else
                    vCountS = 0
                    vPos2_1 = -1

                    For iL = 0 To vNumPozicIgrok24 - 1
                        Dice_1C2B1A2B1AC = vPozicIgrok24(iL, 0)

                        Select Case Dice_1C2B1A2B1AC
                            Case Dice_1A2B1C_VSK, Dice41, Dice42
                                iint = 1
                            Case Else
                                iint = 0
                        End Select

                        If iint <> 0 Then
                            Dice4 = vPozicIgrok24(iL, 4)
                            Dice5 = vPozicIgrok24(iL, 5)
                            Dice_1C2B1A1C1B = vPozicIgrok24(iL, 1)
                            Dice_1A2B1C_VSK_CAG = vPozicIgrok24(iL, 2)

                            ' All four fNotToLoseAdvantage checks use the 24-row's column 2 as
                            ' second argument.
                            If Not f2.fAdvantage_loss(Dice4) _
                            And Not f2.fAdvantage_loss(Dice5) _
                            And f2.fNotToLoseAdvantage(Dice4, Dice_1A2B1C_VSK_CAG, -1, 0) _
                             And f2.fNotToLoseAdvantage(Dice5, Dice_1A2B1C_VSK_CAG, -1, 0) _
                            And f2.fNotToLoseAdvantage(Dice_1C2B1A1C1B, Dice_1A2B1C_VSK_CAG, -1, 0) _
                            And f2.fNotToLoseAdvantage(Dice_1C2B1A2B1AC, Dice_1A2B1C_VSK_CAG, -1, 0) _
                            Then


                                ' The 24-row's columns 2 and 3 must both differ from the 15-row's
                                ' column 3. Exit For keeps only the first such row, so vCountS
                                ' ends as 0 or 1.
                                If vPozicIgrok15(iH, 3) <> vPozicIgrok24(iL, 2) And vPozicIgrok15(iH, 3) <> vPozicIgrok24(iL, 3) Then
                                    vCountS = vCountS + 1
                                    vPos2_1 = Dice_1C2B1A2B1AC
                                    Exit For
                                End If
                            End If
                        End If
                    Next iL

                    ' The empty Then branch means nothing is passed when no 24-row qualified.
                    If vCountS = 0 Then

                    Else
                        ' Rescans the whole 15 table, outer row included, for rows led by another
                        ' of the three cells.
                        For iL = 0 To vNumPozicIgrok15 - 1
                            Dice_1C2B1A2B1AC = vPozicIgrok15(iL, 0)

                            If Dice_1C2B1A2B1AC <> vPos2_1 Then

                                Select Case Dice_1C2B1A2B1AC
                                    Case Dice_1A2B1C_VSK, Dice41, Dice42
                                        iint = 1
                                    Case Else
                                        iint = 0
                                End Select

                                If iint <> 0 Then
                                    Dice4 = vPozicIgrok15(iL, 6)
                                    Dice5 = vPozicIgrok15(iL, 7)

                                    Dice_1C2B1A1C1B = vPozicIgrok15(iL, 1)
                                    Dice_1A2B1C_VSK_CAG = vPozicIgrok15(iL, 2)

                                    ' Unlike the first scan, these checks pass -1 instead of a
                                    ' column value as second argument, and they also cover columns
                                    ' 1 and 2 of the candidate row.
                                    If Not f2.fAdvantage_loss(Dice4) _
                                    And Not f2.fAdvantage_loss(Dice5) _
                                    And f2.fNotToLoseAdvantage(Dice4, -1, -1, 0) _
                                     And f2.fNotToLoseAdvantage(Dice5, -1, -1, 0) _
                                    And f2.fNotToLoseAdvantage(Dice_1C2B1A1C1B, -1, -1, 0) _
                                    And f2.fNotToLoseAdvantage(Dice_1A2B1C_VSK_CAG, -1, -1, 0) _
                                    And f2.fNotToLoseAdvantage(Dice_1C2B1A2B1AC, -1, -1, 0) _
                                    Then
                                        ' The candidate's column 3 must differ from the outer
                                        ' row's columns 3, 4 and 5. This also rules out the outer
                                        ' row itself, whose column 3 always equals its own.
                                        If vPozicIgrok15(iH, 3) <> vPozicIgrok15(iL, 3) And vPozicIgrok15(iH, 4) <> vPozicIgrok15(iL, 3) And vPozicIgrok15(iH, 5) <> vPozicIgrok15(iL, 3) Then

                                            ' Both column 1 and column 2 of the candidate are
                                            ' paired with the single chosen cell vPos2_1, so each
                                            ' accepted candidate yields two calls.
                                            Call fMass3_Mass26(vPozicIgrok15(iL, 1), -1, 10, 2, vPos2_1, -1, -1, -1)
                                            Call fMass3_Mass26(vPozicIgrok15(iL, 2), -1, 10, 2, vPos2_1, -1, -1, -1)

                                        End If
                                    End If
                                End If


                            End If


                        Next iL

                    End If


                End If

            Next iH

        End If


        ' The Protivnik pass keeps both scans and the column comparisons but drops every f2 check.
        If Protivnik = "0" Then

            For iH = 0 To vNumPozicProtivnik15 - 1
                Dice_1A2B1C_VSK = vPozicProtivnik15(iH, 0)
                Dice41 = vPozicProtivnik15(iH, 1)
                Dice42 = vPozicProtivnik15(iH, 2)

                vCountS = 0
                vPos2_1 = -1


                For iL = 0 To vNumPozicProtivnik24 - 1
                    Dice_1C2B1A2B1AC = vPozicProtivnik24(iL, 0)

                    Select Case Dice_1C2B1A2B1AC
                        Case Dice_1A2B1C_VSK, Dice41, Dice42
                            iint = 1
                        Case Else
                            iint = 0
                    End Select

                    If iint <> 0 Then

                        ' Same column rule as the Igrok pass; only the first 24-row meeting it is
                        ' kept.
                        If vPozicProtivnik15(iH, 3) <> vPozicProtivnik24(iL, 2) And vPozicProtivnik15(iH, 3) <> vPozicProtivnik24(iL, 3) Then
                            vCountS = vCountS + 1
                            vPos2_1 = Dice_1C2B1A2B1AC
                            Exit For
                        End If
                    End If
                Next iL

                If vCountS = 0 Then
                Else
                    For iL = 0 To vNumPozicProtivnik15 - 1
                        Dice_1C2B1A2B1AC = vPozicProtivnik15(iL, 0)
                        If Dice_1C2B1A2B1AC <> vPos2_1 Then

                            Select Case Dice_1C2B1A2B1AC
                                Case Dice_1A2B1C_VSK, Dice41, Dice42
                                    iint = 1
                                Case Else
                                    iint = 0
                            End Select

                            If iint <> 0 Then
                                ' Candidates qualify on the column-3 rule alone, so their columns
                                ' 1 and 2 go to fMass3_Mass26 with no f2 test.
                                If vPozicProtivnik15(iH, 3) <> vPozicProtivnik15(iL, 3) And vPozicProtivnik15(iH, 4) <> vPozicProtivnik15(iL, 3) And vPozicProtivnik15(iH, 5) <> vPozicProtivnik15(iL, 3) Then
                                    Call fMass3_Mass26(vPozicProtivnik15(iL, 1), -1, 10, 1, vPos2_1, -1, -1, -1)
                                    Call fMass3_Mass26(vPozicProtivnik15(iL, 2), -1, 10, 1, vPos2_1, -1, -1, -1)

                                End If


                            End If
                        End If
                    Next iL
                End If

            Next iH

        End If


    End Sub

    ''' <summary>
    ''' For each 27-table row with cells in columns 0 to 2, searches the 24 table for rows led by
    ''' one of those cells. When a row qualifies, each of the other two cells goes to fMass3_Mass26
    ''' with code 12, together with the matched cell, column 3 of the 27-row and column 2 of the
    ''' 24-row.
    ''' </summary>
    Private Sub fF3Z_3()


        Dim Dice_1A2B1C As Integer
        Dim Dice_1A2B1C_VSK As Integer
        Dim Dice_1A2B1C_AVD As Integer

        Dim Dice11 As Integer
        Dim Dice12 As Integer
        Dim Dice21 As Integer


        Dim Dice31 As Integer
        Dim Dice32 As Integer

        Dim iH As Integer
        Dim iL As Integer

        Dim Dice11_1 As Integer
        Dim Dice12_1 As Integer
        Dim Dice21_1 As Integer

        For iH = 0 To vNumPozicIgrok27 - 1

            Dice11 = vPozicIgrok27(iH, 0)
            Dice12 = vPozicIgrok27(iH, 1)
            Dice21 = vPozicIgrok27(iH, 2)

            Dice31 = vPozicIgrok27(iH, 3)
            Dice32 = vPozicIgrok27(iH, 4)


            For iL = 0 To vNumPozicIgrok24 - 1

                Dice_1A2B1C = vPozicIgrok24(iL, 0)

                ' Select Case keeps only 24-rows led by one of the three cells; Case Else does
                ' nothing.
                Select Case Dice_1A2B1C
                    Case Dice11, Dice12, Dice21
                        Dice11_1 = vPozicIgrok24(iL, 4)
                        Dice12_1 = vPozicIgrok24(iL, 5)
                        Dice21_1 = vPozicIgrok24(iL, 1)
                        Dice_1A2B1C_VSK = vPozicIgrok24(iL, 2)
                        Dice_1A2B1C_AVD = vPozicIgrok24(iL, 6)

                        ' Columns 4 and 5 of the 24-row must not be any of the three cells, and
                        ' columns 3 and 4 of the 27-row must each differ from columns 2 and 3 of
                        ' the 24-row. In the last group And binds tighter than Or, so it reads
                        ' (Igrok "0" and not fCheck_ClosingCagesPlugDagger) or (Igrok "+" and
                        ' column 6 = 0); any other Igrok value fails.
                        If Dice11_1 <> Dice11 And Dice12_1 <> Dice11 _
                        And Dice11_1 <> Dice12 And Dice12_1 <> Dice12 _
                        And Dice11_1 <> Dice21 And Dice12_1 <> Dice21 _
                        And f2.fCourseIsResolved(Dice_1A2B1C, 2) _
                        And vPozicIgrok27(iH, 3) <> vPozicIgrok24(iL, 2) And vPozicIgrok27(iH, 3) <> vPozicIgrok24(iL, 3) _
                        And vPozicIgrok27(iH, 4) <> vPozicIgrok24(iL, 2) And vPozicIgrok27(iH, 4) <> vPozicIgrok24(iL, 3) _
                        And f2.fNotToLoseAdvantage(Dice11_1, Dice_1A2B1C_VSK, -1, 0) _
                        And f2.fNotToLoseAdvantage(Dice12_1, Dice_1A2B1C_VSK, -1, 0) _
                        And f2.fNotToLoseAdvantage(Dice21_1, Dice_1A2B1C_VSK, -1, 0) _
                        And f2.fNotToLoseAdvantage(Dice_1A2B1C, Dice_1A2B1C_VSK, -1, 0) _
                        And (Igrok = "0" And Not f2.fCheck_ClosingCagesPlugDagger(Dice_1A2B1C) Or Igrok = "+" And Dice_1A2B1C_AVD = 0) _
                        Then

                            ' The three If blocks are independent. With cells 4, 7 and 11 and a
                            ' match on 7, calls go out for 4 and 11; if two cells are equal, both
                            ' of their blocks fire and calls repeat.
                            If Dice_1A2B1C = Dice11 Then
                                Call fMass3_Mass26(Dice12, Dice_1A2B1C, 12, 2, Dice31, -1, Dice_1A2B1C_VSK, -1)
                                Call fMass3_Mass26(Dice21, Dice_1A2B1C, 12, 2, Dice31, -1, Dice_1A2B1C_VSK, -1)

                            End If

                            If Dice_1A2B1C = Dice12 Then
                                Call fMass3_Mass26(Dice11, Dice_1A2B1C, 12, 2, Dice31, -1, Dice_1A2B1C_VSK, -1)
                                Call fMass3_Mass26(Dice21, Dice_1A2B1C, 12, 2, Dice31, -1, Dice_1A2B1C_VSK, -1)
                            End If

                            If Dice_1A2B1C = Dice21 Then
                                Call fMass3_Mass26(Dice11, Dice_1A2B1C, 12, 2, Dice31, -1, Dice_1A2B1C_VSK, -1)
                                Call fMass3_Mass26(Dice12, Dice_1A2B1C, 12, 2, Dice31, -1, Dice_1A2B1C_VSK, -1)
                            End If

                        End If

                    Case Else
                End Select


            Next iL

        Next iH


        ' The Protivnik pass gives side code 1 to fCourseIsResolved and fMass3_Mass26. It requires
        ' fAdvantage_prize to fail where the Igrok pass requires fNotToLoseAdvantage to hold.
        For iH = 0 To vNumPozicProtivnik27 - 1

            Dice11 = vPozicProtivnik27(iH, 0)
            Dice12 = vPozicProtivnik27(iH, 1)
            Dice21 = vPozicProtivnik27(iH, 2)


            Dice31 = vPozicProtivnik27(iH, 3)
            Dice32 = vPozicProtivnik27(iH, 4)

            For iL = 0 To vNumPozicProtivnik24 - 1

                Dice_1A2B1C = vPozicProtivnik24(iL, 0)
                Select Case Dice_1A2B1C
                    Case Dice11, Dice12, Dice21
                        Dice11_1 = vPozicProtivnik24(iL, 4)
                        Dice12_1 = vPozicProtivnik24(iL, 5)
                        Dice21_1 = vPozicProtivnik24(iL, 1)
                        Dice_1A2B1C_VSK = vPozicProtivnik24(iL, 2)
                        Dice_1A2B1C_AVD = vPozicProtivnik24(iL, 6)

                        If Dice11_1 <> Dice11 And Dice12_1 <> Dice11 _
                        And Dice11_1 <> Dice12 And Dice12_1 <> Dice12 _
                        And Dice11_1 <> Dice21 And Dice12_1 <> Dice21 _
                        And f2.fCourseIsResolved(Dice_1A2B1C, 1) _
                        And vPozicProtivnik27(iH, 3) <> vPozicProtivnik24(iL, 2) And vPozicProtivnik27(iH, 3) <> vPozicProtivnik24(iL, 3) _
                        And vPozicProtivnik27(iH, 4) <> vPozicProtivnik24(iL, 2) And vPozicProtivnik27(iH, 4) <> vPozicProtivnik24(iL, 3) _
                        And Not f2.fAdvantage_prize(Dice11_1, Dice_1A2B1C_VSK, -1, 0) _
                        And Not f2.fAdvantage_prize(Dice12_1, Dice_1A2B1C_VSK, -1, 0) _
                        And Not f2.fAdvantage_prize(Dice21_1, Dice_1A2B1C_VSK, -1, 0) _
                        And Not f2.fAdvantage_prize(Dice_1A2B1C, Dice_1A2B1C_VSK, -1, 0) _
                        And (Protivnik = "0" And Not f2.fCheck_ClosingCagesPlugDagger(Dice_1A2B1C) Or Protivnik = "+" And Dice_1A2B1C_AVD = 0) _
                        Then

                            If Dice_1A2B1C = Dice11 Then
                                Call fMass3_Mass26(Dice12, Dice_1A2B1C, 12, 1, Dice31, -1, Dice_1A2B1C_VSK, -1)
                                Call fMass3_Mass26(Dice21, Dice_1A2B1C, 12, 1, Dice31, -1, Dice_1A2B1C_VSK, -1)

                            End If

                            If Dice_1A2B1C = Dice12 Then
                                Call fMass3_Mass26(Dice11, Dice_1A2B1C, 12, 1, Dice31, -1, Dice_1A2B1C_VSK, -1)
                                Call fMass3_Mass26(Dice21, Dice_1A2B1C, 12, 1, Dice31, -1, Dice_1A2B1C_VSK, -1)
                            End If

                            If Dice_1A2B1C = Dice21 Then
                                Call fMass3_Mass26(Dice11, Dice_1A2B1C, 12, 1, Dice31, -1, Dice_1A2B1C_VSK, -1)
                                Call fMass3_Mass26(Dice12, Dice_1A2B1C, 12, 1, Dice31, -1, Dice_1A2B1C_VSK, -1)
                            End If

                        End If

                    Case Else
                End Select


            Next iL

        Next iH

    End Sub

End Class
