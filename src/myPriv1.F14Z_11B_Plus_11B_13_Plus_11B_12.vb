' Searches two groups of position tables held in myGlobalData: first the player tables
' (vPozicIgrok20, 13, 24, 15), then the opponent tables (vPozicProtivnik20, 13, 24, 15). For each
' qualifying chain of rows it calls fMass3_Mass26 on nodes. A chain starts at a 20-row and links
' to a 13-row whose cell 0, 3, 4 or 5 holds the 20-row's column 1. It then goes to a 24-row
' standing on one of the other three 13 cells, and finally to a 15-row standing on one of the two
' cells still left, so the four 13 cells are used up one by one. At every stage the nodes read
' from the row must pass an f2 filter before the search goes deeper: fAdvantage_loss on the player
' pass and fAdvantage_prize_4Z on the opponent pass. In the shown code the method's effect comes
' through fMass3_Mass26 calls, with 2 as the fourth argument on the player pass and 1 on the
' opponent pass, so the tables and the Igrok, Protivnik and n fields must be set before it runs.
Imports System.Convert
Imports System.Math

Partial Public Class myPriv1

#Region " Разработка алгоритмов "

    '---- Определение идей-помех в позиции

    Private Sub fF14Z_11B_Plus_11B_13_Plus_11B_12()
        ' Starting row for both outer scans. At 0 every row of the 20 tables is examined. A table
        ' whose count is 0 makes its For loop run zero times (0 To -1), so an empty table simply
        ' produces no calls.
        Dim BeginPos_i As Integer = 0
        ' Row indices for the 24 and 15 tables. Both passes share them because their loops are
        ' nested inside each other, not interleaved.
        Dim intProveriaemayaNoda_2 As Integer
        Dim intProveriaemayaNoda_3 As Integer

        Dim i, iBeginPos As Integer
        Dim ProveriaemayaNoda, ProveriaemayaNoda_1, ProveriaemayaNoda_2 As Integer
        Dim ProveriaemayaNoda_3, ProveriaemayaNoda_4 As Integer
        ' Pos is reused at three depths. In the 13 loop it holds the row's column 0, then the 24
        ' loop overwrites it with the 24-row's column 0, and the 15 loop overwrites it again with
        ' the 15-row's column 0. Each 13 iteration rereads it before use, so code added after the
        ' inner loops must not expect Pos to still hold the 13 value.
        Dim Pos, Pos_1, Pos_2 As Integer
        Dim Pos_3, Pos_4, Pos_5 As Integer
        Dim NodaNomer_1, NodaNomer_2, NodaNomer_3 As Integer
        ' Target_1..3 are the three 13-row cells other than the one linked to the 20-row.
        ' Obkhod_1/2 are the two targets other than the one a 24-row stands on. Obkhod_Target is
        ' the single cell left after a 15-row takes one of those two.
        Dim Target_1, Target_2, Target_3 As Integer
        Dim Noda24_0, Noda24_1, Noda24_2, Noda24_3, Noda24_4, Noda24_5 As Integer
        Dim Obkhod_1, Obkhod_2, Obkhod_Target As Integer
        Dim Noda15_0, Noda15_1, Noda15_2, Noda15_3, Noda15_6, Noda15_7 As Integer
        ' Each flag is reset to 0 just before its group of tests, so a value left over from an
        ' earlier row or an earlier pass never carries into the next decision.
        Dim Target_Available As Integer
        Dim Direct_Available As Integer
        Dim Obkhod_Available As Integer
        Dim LastOp_1 As Integer
        Dim LastOp_2 As Integer

        ' Player pass: each 20-row is the start of a chain. Column 0 is the node that the filter
        ' tests, and column 1 is the cell that must appear among a 13-row's four cells.
        For iBeginPos = BeginPos_i To (myGlobalData.vNumPozicIgrok20 - 1)
            ProveriaemayaNoda = myGlobalData.vPozicIgrok20(iBeginPos, 0)
            ProveriaemayaNoda_1 = myGlobalData.vPozicIgrok20(iBeginPos, 1)
            ProveriaemayaNoda_2 = myGlobalData.vPozicIgrok20(iBeginPos, 3)
            ProveriaemayaNoda_3 = myGlobalData.vPozicIgrok20(iBeginPos, 4)
            ProveriaemayaNoda_4 = myGlobalData.vPozicIgrok20(iBeginPos, 5)
            ' A 20-row whose column 0 node makes fAdvantage_loss return True is skipped entirely,
            ' so none of the deeper tables is scanned for it.
            If f2.fAdvantage_loss(ProveriaemayaNoda) = False Then
                ' Every 13-row is examined for each surviving 20-row, and the 24 and 15 scans
                ' below run inside it. The work therefore grows with the product of the four table
                ' sizes.
                For i = 0 To (myGlobalData.vNumPozicIgrok13 - 1) Step 1
                    Pos = myGlobalData.vPozicIgrok13(i, 0)
                    Pos_2 = myGlobalData.vPozicIgrok13(i, 3)
                    Pos_3 = myGlobalData.vPozicIgrok13(i, 4)
                    Pos_4 = myGlobalData.vPozicIgrok13(i, 5)

                    ' Select Case matches when the 20-row's column 1 equals any of cells 0, 3, 4
                    ' or 5 of this 13-row. If that value sits in two cells, the row still matches
                    ' only once.
                    Select Case ProveriaemayaNoda_1
                        Case Pos, Pos_2, Pos_3, Pos_4
                            Pos_1 = myGlobalData.vPozicIgrok13(i, 0)
                            Pos_5 = myGlobalData.vPozicIgrok13(i, 3)
                            LastOp_1 = myGlobalData.vPozicIgrok13(i, 4)
                            LastOp_2 = myGlobalData.vPozicIgrok13(i, 5)
                            NodaNomer_1 = myGlobalData.vPozicIgrok13(i, 8)
                            NodaNomer_2 = myGlobalData.vPozicIgrok13(i, 9)
                            NodaNomer_3 = myGlobalData.vPozicIgrok13(i, 10)
                            ' The 13-row qualifies only if its nodes in columns 8 and 9 pass
                            ' fAdvantage_loss and either Igrok is "0", or Igrok is "+" and column
                            ' 10 is 0. Any other Igrok value rejects every row. And and Or do not
                            ' short-circuit, so both fAdvantage_loss calls run even when the Igrok
                            ' test already fails.
                            If (f2.fAdvantage_loss(NodaNomer_1) = False _
                                 And f2.fAdvantage_loss(NodaNomer_2) = False) _
                                 And ((myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+" And NodaNomer_3 = 0)) Then

                                ' The four blocks below pick the three cells other than the linked
                                ' one. They test Pos, Pos_2, Pos_3 and Pos_4 in that order, and
                                ' the flag stops later blocks, so if the linked value appears
                                ' twice the first cell wins. Example: cells 7, 8, 9, 10 with
                                ' column 1 = 9 give targets 7, 8, 10.
                                Target_Available = 0

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos Then
                                        Target_1 = Pos_2
                                        Target_2 = Pos_3
                                        Target_3 = Pos_4
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos_2 Then
                                        Target_1 = Pos
                                        Target_2 = Pos_3
                                        Target_3 = Pos_4
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos_3 Then
                                        Target_1 = Pos
                                        Target_2 = Pos_2
                                        Target_3 = Pos_4
                                        Target_Available = 1
                                    End If
                                End If

                                ' If no earlier cell matched, this one must, because the Select
                                ' Case above already found the value among the four cells. So the
                                ' flag is always 1 once these blocks finish.
                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos_4 Then
                                        Target_1 = Pos
                                        Target_2 = Pos_2
                                        Target_3 = Pos_3
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 1 Then
                                    If 1 = 1 Then
                                        ' Scan the 24 table for rows standing on any of the three
                                        ' targets. Several rows may match, and each is followed on
                                        ' its own with its own Obkhod pair.
                                        For intProveriaemayaNoda_2 = 0 To (myGlobalData.vNumPozicIgrok24 - 1) Step 1
                                            Pos = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 0)

                                            ' From here Pos holds the 24-row's column 0, which is
                                            ' the target that row stands on.
                                            Select Case Pos
                                                Case Target_1, Target_2, Target_3
                                                    Noda24_1 = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 1)
                                                    Noda24_4 = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 4)
                                                    Noda24_5 = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 5)
                                                    Noda24_2 = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 2)
                                                    Noda24_3 = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 3)
                                                    Noda24_0 = myGlobalData.vPozicIgrok24(intProveriaemayaNoda_2, 0)
                                                    ' The 24-row continues only if its nodes in columns
                                                    ' 1, 4 and 5 pass fAdvantage_loss. Columns 2 and 3
                                                    ' are not filtered here; they are kept for the
                                                    ' exclusion test on the 15-row below.
                                                    If (f2.fAdvantage_loss(Noda24_1) = False _
                                                         And f2.fAdvantage_loss(Noda24_4) = False _
                                                         And f2.fAdvantage_loss(Noda24_5) = False) Then

                                                        ' Obkhod_1/2 become the two targets the 24-row does
                                                        ' not stand on, tested in Target_1, Target_2,
                                                        ' Target_3 order. Continuing the example, targets 7,
                                                        ' 8, 10 and a 24-row on 8 give Obkhod_1 = 7 and
                                                        ' Obkhod_2 = 10.
                                                        Direct_Available = 0

                                                        If Direct_Available = 0 Then
                                                            If Pos = Target_1 Then
                                                                Obkhod_1 = Target_2
                                                                Obkhod_2 = Target_3
                                                                Direct_Available = 1
                                                            End If
                                                        End If

                                                        If Direct_Available = 0 Then
                                                            If Pos = Target_2 Then
                                                                Obkhod_1 = Target_1
                                                                Obkhod_2 = Target_3
                                                                Direct_Available = 1
                                                            End If
                                                        End If

                                                        If Direct_Available = 0 Then
                                                            If Pos = Target_3 Then
                                                                Obkhod_1 = Target_1
                                                                Obkhod_2 = Target_2
                                                                Direct_Available = 1
                                                            End If
                                                        End If

                                                        If Direct_Available = 1 Then
                                                            If 1 = 1 Then
                                                                ' Scan the 15 table for rows standing on either
                                                                ' remaining cell. Because this loop is nested inside
                                                                ' the 24 loop, Noda24_2 and Noda24_3 still belong to
                                                                ' the 24-row currently being followed.
                                                                For intProveriaemayaNoda_3 = 0 To (myGlobalData.vNumPozicIgrok15 - 1) Step 1
                                                                    Pos = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 0)

                                                                    ' Pos now holds the 15-row's column 0.
                                                                    Select Case Pos
                                                                        Case Obkhod_1, Obkhod_2
                                                                            Noda15_0 = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 0)
                                                                            Noda15_1 = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 1)
                                                                            Noda15_2 = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 2)
                                                                            Noda15_6 = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 6)
                                                                            Noda15_7 = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 7)
                                                                            Noda15_3 = myGlobalData.vPozicIgrok15(intProveriaemayaNoda_3, 3)
                                                                            ' The 15-row is rejected in three cases: its column
                                                                            ' 3 equals column 2 or column 3 of the enclosing
                                                                            ' 24-row, or the node in its column 6 or column 7
                                                                            ' fails fAdvantage_loss. All four terms are
                                                                            ' evaluated because And does not short-circuit.
                                                                            If Noda15_3 <> Noda24_2 _
                                                                                 And Noda15_3 <> Noda24_3 _
                                                                                 And f2.fAdvantage_loss(Noda15_6) = False _
                                                                                 And f2.fAdvantage_loss(Noda15_7) = False Then

                                                                                ' Obkhod_Target becomes the one cell of the pair
                                                                                ' this 15-row does not stand on. In the example, a
                                                                                ' 15-row on 10 leaves Obkhod_Target = 7, the last
                                                                                ' untouched 13 cell. If Obkhod_1 equals Obkhod_2,
                                                                                ' the first block wins and the target is the same
                                                                                ' cell the row stands on.
                                                                                Obkhod_Available = 0

                                                                                If Obkhod_Available = 0 Then
                                                                                    If Pos = Obkhod_1 Then
                                                                                        Obkhod_Target = Obkhod_2
                                                                                        Obkhod_Available = 1
                                                                                    End If
                                                                                End If

                                                                                If Obkhod_Available = 0 Then
                                                                                    If Pos = Obkhod_2 Then
                                                                                        Obkhod_Target = Obkhod_1
                                                                                        Obkhod_Available = 1
                                                                                    End If
                                                                                End If

                                                                                If Obkhod_Available = 1 Then
                                                                                    ' The chain is kept only if that last untouched cell
                                                                                    ' also passes fAdvantage_loss. Only then are the
                                                                                    ' 15-row's two end nodes considered for marking.
                                                                                    If f2.fAdvantage_loss(Obkhod_Target) = False Then
                                                                                        ' Column 1 of the 15-row is marked when
                                                                                        ' fCourseIsResolved_2 accepts it for myGlobalData.n
                                                                                        ' and the Igrok rule holds. With "+" the node must
                                                                                        ' not be reported by fCheck_DangerousCagesAtDagger;
                                                                                        ' with "0" that result is ignored, although the call
                                                                                        ' still runs because And is not short-circuit.
                                                                                        If f2.fCourseIsResolved_2(Noda15_1, myGlobalData.n) And ((myGlobalData.Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(Noda15_1)) Or myGlobalData.Igrok = "0") Then
                                                                                            ' Column 1 is marked only when the column 2 node
                                                                                            ' passes fAdvantage_loss. The test below is the
                                                                                            ' mirror image, so a failing end blocks the marking
                                                                                            ' of the other end, not of itself.
                                                                                            If f2.fAdvantage_loss(Noda15_2) = False Then
                                                                                                ' The arguments after the node are constants. This
                                                                                                ' pass passes 2 as the fourth argument and the
                                                                                                ' opponent pass passes 1, which is the only
                                                                                                ' difference between the two passes' calls. The same
                                                                                                ' node may be passed many times if several chains
                                                                                                ' reach it.
                                                                                                fMass3_Mass26(Noda15_1, -1, 10, 2, -1, -1, -1, -1)
                                                                                            End If
                                                                                        End If
                                                                                        ' Column 2 is tested independently of whether column
                                                                                        ' 1 was marked, so one 15-row can produce zero, one
                                                                                        ' or two calls.
                                                                                        If f2.fCourseIsResolved_2(Noda15_2, myGlobalData.n) And ((myGlobalData.Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(Noda15_2)) Or myGlobalData.Igrok = "0") Then
                                                                                            If f2.fAdvantage_loss(Noda15_1) = False Then
                                                                                                fMass3_Mass26(Noda15_2, -1, 10, 2, -1, -1, -1, -1)
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If

                                                                            End If
                                                                    End Select
                                                                Next intProveriaemayaNoda_3
                                                            End If
                                                        End If

                                                    End If
                                            End Select
                                        Next intProveriaemayaNoda_2
                                    End If
                                End If

                            End If
                    End Select
                Next i
            End If
        Next iBeginPos

        ' Opponent pass: the same chain search over the Protivnik tables, with fAdvantage_prize_4Z
        ' used everywhere the player pass used fAdvantage_loss.
        For iBeginPos = BeginPos_i To (myGlobalData.vNumPozicProtivnik20 - 1)
            ProveriaemayaNoda = myGlobalData.vPozicProtivnik20(iBeginPos, 0)
            ProveriaemayaNoda_1 = myGlobalData.vPozicProtivnik20(iBeginPos, 1)
            ProveriaemayaNoda_2 = myGlobalData.vPozicProtivnik20(iBeginPos, 3)
            ProveriaemayaNoda_3 = myGlobalData.vPozicProtivnik20(iBeginPos, 4)
            ProveriaemayaNoda_4 = myGlobalData.vPozicProtivnik20(iBeginPos, 5)
            ' A 20-row whose column 0 node makes fAdvantage_prize_4Z return True is skipped, along
            ' with all deeper scans for it.
            If f2.fAdvantage_prize_4Z(ProveriaemayaNoda) = False Then
                For i = 0 To (myGlobalData.vNumPozicProtivnik13 - 1) Step 1
                    Pos = myGlobalData.vPozicProtivnik13(i, 0)
                    Pos_2 = myGlobalData.vPozicProtivnik13(i, 3)
                    Pos_3 = myGlobalData.vPozicProtivnik13(i, 4)
                    Pos_4 = myGlobalData.vPozicProtivnik13(i, 5)

                    Select Case ProveriaemayaNoda_1
                        Case Pos, Pos_2, Pos_3, Pos_4
                            Pos_1 = myGlobalData.vPozicProtivnik13(i, 0)
                            Pos_5 = myGlobalData.vPozicProtivnik13(i, 3)
                            LastOp_1 = myGlobalData.vPozicProtivnik13(i, 4)
                            LastOp_2 = myGlobalData.vPozicProtivnik13(i, 5)
                            NodaNomer_1 = myGlobalData.vPozicProtivnik13(i, 8)
                            NodaNomer_2 = myGlobalData.vPozicProtivnik13(i, 9)
                            NodaNomer_3 = myGlobalData.vPozicProtivnik13(i, 10)
                            ' Same 13-row rule as the player pass, but keyed on
                            ' myGlobalData.Protivnik instead of Igrok. Columns 8 and 9 must pass
                            ' fAdvantage_prize_4Z, and "+" additionally requires column 10 to be
                            ' 0.
                            If ((f2.fAdvantage_prize_4Z(NodaNomer_1) = False And f2.fAdvantage_prize_4Z(NodaNomer_2) = False) _
                                 And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And NodaNomer_3 = 0))) Then

                                ' Targets are chosen exactly as in the player pass, with the same
                                ' first-match order when the linked value appears in more than one
                                ' cell.
                                Target_Available = 0

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos Then
                                        Target_1 = Pos_2
                                        Target_2 = Pos_3
                                        Target_3 = Pos_4
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos_2 Then
                                        Target_1 = Pos
                                        Target_2 = Pos_3
                                        Target_3 = Pos_4
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos_3 Then
                                        Target_1 = Pos
                                        Target_2 = Pos_2
                                        Target_3 = Pos_4
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 0 Then
                                    If ProveriaemayaNoda_1 = Pos_4 Then
                                        Target_1 = Pos
                                        Target_2 = Pos_2
                                        Target_3 = Pos_3
                                        Target_Available = 1
                                    End If
                                End If

                                If Target_Available = 1 Then
                                    If 1 = 1 Then
                                        ' Scan of the opponent 24 table. As before, Pos is
                                        ' overwritten with the 24-row's column 0 and the 13 loop
                                        ' rereads it on its next iteration.
                                        For intProveriaemayaNoda_2 = 0 To (myGlobalData.vNumPozicProtivnik24 - 1) Step 1
                                            Pos = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 0)

                                            Select Case Pos
                                                Case Target_1, Target_2, Target_3
                                                    Noda24_1 = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 1)
                                                    Noda24_4 = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 4)
                                                    Noda24_5 = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 5)
                                                    Noda24_2 = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 2)
                                                    Noda24_3 = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 3)
                                                    Noda24_0 = myGlobalData.vPozicProtivnik24(intProveriaemayaNoda_2, 0)
                                                    ' The opponent 24-row continues only if columns 1, 4
                                                    ' and 5 pass fAdvantage_prize_4Z. Columns 2 and 3
                                                    ' again feed the 15-row exclusion test.
                                                    If (f2.fAdvantage_prize_4Z(Noda24_1) = False _
                                                         And f2.fAdvantage_prize_4Z(Noda24_4) = False _
                                                         And f2.fAdvantage_prize_4Z(Noda24_5) = False) Then

                                                        ' The Obkhod pair is derived exactly as in the
                                                        ' player pass: the two targets the 24-row does not
                                                        ' stand on.
                                                        Direct_Available = 0

                                                        If Direct_Available = 0 Then
                                                            If Pos = Target_1 Then
                                                                Obkhod_1 = Target_2
                                                                Obkhod_2 = Target_3
                                                                Direct_Available = 1
                                                            End If
                                                        End If

                                                        If Direct_Available = 0 Then
                                                            If Pos = Target_2 Then
                                                                Obkhod_1 = Target_1
                                                                Obkhod_2 = Target_3
                                                                Direct_Available = 1
                                                            End If
                                                        End If

                                                        If Direct_Available = 0 Then
                                                            If Pos = Target_3 Then
                                                                Obkhod_1 = Target_1
                                                                Obkhod_2 = Target_2
                                                                Direct_Available = 1
                                                            End If
                                                        End If

                                                        If Direct_Available = 1 Then
                                                            If 1 = 1 Then
                                                                ' Nested inside the 24 loop, so Noda24_2/3 come from
                                                                ' the opponent 24-row currently being followed.
                                                                For intProveriaemayaNoda_3 = 0 To (myGlobalData.vNumPozicProtivnik15 - 1) Step 1
                                                                    Pos = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 0)

                                                                    Select Case Pos
                                                                        Case Obkhod_1, Obkhod_2
                                                                            Noda15_0 = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 0)
                                                                            Noda15_1 = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 1)
                                                                            Noda15_2 = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 2)
                                                                            Noda15_6 = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 6)
                                                                            Noda15_7 = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 7)
                                                                            Noda15_3 = myGlobalData.vPozicProtivnik15(intProveriaemayaNoda_3, 3)
                                                                            ' Same exclusion as the player pass: column 3 must
                                                                            ' differ from both 24-row columns, and columns 6 and
                                                                            ' 7 must pass fAdvantage_prize_4Z.
                                                                            If Noda15_3 <> Noda24_2 _
                                                                                 And Noda15_3 <> Noda24_3 _
                                                                                 And f2.fAdvantage_prize_4Z(Noda15_6) = False _
                                                                                 And f2.fAdvantage_prize_4Z(Noda15_7) = False Then
                                                                                ' The last untouched cell is chosen as before; equal
                                                                                ' Obkhod values resolve to the first block.
                                                                                Obkhod_Available = 0
                                                                                If Obkhod_Available = 0 Then
                                                                                    If Pos = Obkhod_1 Then
                                                                                        Obkhod_Target = Obkhod_2
                                                                                        Obkhod_Available = 1
                                                                                    End If
                                                                                End If

                                                                                If Obkhod_Available = 0 Then
                                                                                    If Pos = Obkhod_2 Then
                                                                                        Obkhod_Target = Obkhod_1
                                                                                        Obkhod_Available = 1
                                                                                    End If
                                                                                End If

                                                                                If Obkhod_Available = 1 Then
                                                                                    ' The last untouched cell must pass
                                                                                    ' fAdvantage_prize_4Z before any node of this 15-row
                                                                                    ' is marked.
                                                                                    If f2.fAdvantage_prize_4Z(Obkhod_Target) = False Then
                                                                                        ' Here the node must satisfy fCourseIsResolved_2
                                                                                        ' both for myGlobalData.n and for the constant 2.
                                                                                        ' The dagger test is keyed on myGlobalData.Igrok, as
                                                                                        ' in the player pass, and is still evaluated when
                                                                                        ' Igrok is "0".
                                                                                        If (f2.fCourseIsResolved_2(Noda15_1, myGlobalData.n) And f2.fCourseIsResolved_2(Noda15_1, 2)) And ((myGlobalData.Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(Noda15_1)) Or myGlobalData.Igrok = "0") Then
                                                                                            If f2.fAdvantage_prize_4Z(Noda15_2) = False Then
                                                                                                ' A fourth argument of 1 distinguishes calls from
                                                                                                ' this pass from the player pass's 2.
                                                                                                fMass3_Mass26(Noda15_1, -1, 10, 1, -1, -1, -1, -1)
                                                                                            End If
                                                                                        End If
                                                                                        ' Column 2 is marked under the mirrored test, which
                                                                                        ' requires the column 1 node to pass
                                                                                        ' fAdvantage_prize_4Z. It is independent of whether
                                                                                        ' column 1 was marked.
                                                                                        If (f2.fCourseIsResolved_2(Noda15_2, myGlobalData.n) And f2.fCourseIsResolved_2(Noda15_2, 2)) And ((myGlobalData.Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(Noda15_2)) Or myGlobalData.Igrok = "0") Then
                                                                                            If f2.fAdvantage_prize_4Z(Noda15_1) = False Then
                                                                                                fMass3_Mass26(Noda15_2, -1, 10, 1, -1, -1, -1, -1)
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If

                                                                            End If
                                                                    End Select
                                                                Next intProveriaemayaNoda_3
                                                            End If
                                                        End If

                                                    End If
                                            End Select
                                        Next intProveriaemayaNoda_2
                                    End If
                                End If

                            End If
                    End Select
                Next i
            End If
        Next iBeginPos

    End Sub

#End Region

End Class
