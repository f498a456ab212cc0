Partial Public Class myPriv1


    ''' <summary>
    ''' Chains five row sets per side. A 27-row links to a 15-row sharing its first card. That leads
    ''' to a 12-row starting on one of the 15-row's pair (cols 1, 2), then to a second 15-row
    ''' starting on a leftover 12-row card, then to a 20-row starting on that 15-row's pair. When
    ''' every link passes, the 12-row start card d and the matched 27-row card are each marked. The
    ''' third argument is 3, and the fourth is 2 for the player or 1 for the opponent. A set whose
    ''' count is 0 makes its For run no times, so nothing is marked.
    ''' </summary>
    Private Sub fF3Z_12_1_Plus_1_12_22_Plus_22_4Z()


        ' All working values are declared once for the whole procedure, so each keeps what the
        ' last row, or the player pass, left in it. On every path that reaches fMass3_Mass26, each
        ' value read is first assigned on that same path. The j, k, l and m gates make sure the
        ' derived cards ipz15P_x, ia2_p1, ipz12_1_1, ipz27P1_1, ipz27_12, ia2 and ia1_1 come from
        ' the current rows. Moving an assignment below its use would let a card from an earlier
        ' row through.
        Dim ig1, ig2, ig27, ia, ia1, ia2, d, l, iaP1, iaP2, ipz15P1, ipz15P2 As Integer
        ' j, k, l and m are found flags. Each is set to 0, then set to 1 by the first block whose
        ' Case matches, and its If test skips every later block in its group.
        Dim j, k, m, ipz15P_x, ia1_1, ia2_p1, ipz12_1_1, ipz27P1_1, ipz27_12 As Integer
        ' The digits in these names do not give the column read. For example, ipz15_2 holds col 3
        ' and ipz12_4_1 holds col 6, so check the index in each assignment before reusing a
        ' variable.
        Dim ipz27_1, ipz27_2, ipz15_1, ipz15_1_1, ipz15_2_2, ipz15_2, ipz12_1, ipz12_2, ipz12_3, ipz12_4_1, ipz12_4_2 As Integer
        ' The ipz15_3_* group holds the second 15-row of the chain apart from ipz15P1 and ipz15P2.
        ' Those two must survive the second 15-row scan, because the next 12-row is matched
        ' against them again.
        Dim poz15_3, ipz15_3_1, ipz15_3_2, ipz15_3_3, ipz15_3_4, ipz15_33, ipz20 As Integer

        ' Player pass. Each 27-row gives its start card (col 0), the pair iaP1/iaP2 (cols 1, 2),
        ' and two cards (cols 3, 4) that both 15-rows in the chain must avoid at col 3.
        For ipz27 = 0 To myGlobalData.vNumPozicIgrok27 - 1

            ' Only rows 0 to vNumPozicIgrok27 - 1 are read, so rows past the count in the array
            ' play no part. These five cells stay fixed while every 15-row, 12-row, second 15-row
            ' and 20-row beneath is scanned, so the work grows with the product of the table
            ' counts.
            ig1 = myGlobalData.vPozicIgrok27(ipz27, 0) '1-карта на игрок27
            ' iaP1 and iaP2 are the cards the k search looks for among 12-row cols 1, 2 and 3. A
            ' 12-row holding neither is dropped for this 27-row.
            iaP1 = myGlobalData.vPozicIgrok27(ipz27, 1) '3-та на игрок27
            iaP2 = myGlobalData.vPozicIgrok27(ipz27, 2) '4-та на игрок27
            ' ipz27_1 and ipz27_2 are never compared with the 12-row or the 20-row. They are
            ' checked only against col 3 of the first and of the second 15-row.
            ipz27_1 = myGlobalData.vPozicIgrok27(ipz27, 3) '2-ра на игрок27
            ipz27_2 = myGlobalData.vPozicIgrok27(ipz27, 4)

            ' The full 15-row table is rescanned for every 27-row. Several 15-rows may start on
            ' ig1, and each one that passes the gate starts its own chain of scans.
            For ipz15 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                ' ig2 is written again inside the chain, first with the second 15-row start and
                ' then with the 20-row start. This Select has already used it by then, and the
                ' next step of this loop reads it afresh from the table.
                ig2 = myGlobalData.vPozicIgrok15(ipz15, 0)

                Select Case ig2

                    ' A Select Case with a single Case acts as an equality If here. A 15-row goes
                    ' on only when its col 0 equals the 27-row's col 0.
                    Case ig1

                        ipz15_1 = myGlobalData.vPozicIgrok15(ipz15, 0)
                        ' ipz15P1 and ipz15P2 stay set for the whole 12-row scan below. Each
                        ' 12-row is keyed on them, and the j step takes the one the 12-row did not
                        ' start on.
                        ipz15P1 = myGlobalData.vPozicIgrok15(ipz15, 1) '3-та на игрок15
                        ipz15P2 = myGlobalData.vPozicIgrok15(ipz15, 2) '4-та на игрок15
                        ' Cols 6 and 7 are used only in the fAdvantage_loss gate, and col 3 only
                        ' in the comparison with the 27-row's cols 3 and 4.
                        ipz15_1_1 = myGlobalData.vPozicIgrok15(ipz15, 6) '2-ра на игрок15
                        ipz15_2_2 = myGlobalData.vPozicIgrok15(ipz15, 7)
                        ipz15_2 = myGlobalData.vPozicIgrok15(ipz15, 3)

                        ' The 15-row's col 3 must differ from both 27-row cols 3 and 4. Its cols 6
                        ' and 7 must pass fAdvantage_loss before any 12-row is scanned.
                        If ipz27_1 <> ipz15_2 And ipz27_2 <> ipz15_2 And Not f2.fAdvantage_loss(ipz15_1_1) And Not f2.fAdvantage_loss(ipz15_2_2) Then

                            ' The 12-row table is scanned once for each 27-row and 15-row pair
                            ' that passes, so one 12-row can be tested many times under different
                            ' 27-rows.
                            For ipz12 = 0 To myGlobalData.vNumPozicIgrok12 - 1

                                ' ig27 holds the 12-row start card. It is matched against the
                                ' first 15-row pair, not against any 27-row card.
                                ig27 = myGlobalData.vPozicIgrok12(ipz12, 0)

                                Select Case ig27

                                    ' Looks at 12-rows starting on either card of the 15-row pair.
                                    ' d keeps that start card for the final marking.
                                    Case ipz15P1, ipz15P2
                                        'ima 1 do 16 
                                        d = ig27
                                        ' ia and d both equal col 0 of this 12-row here, since the
                                        ' Case just matched ig27.
                                        ia = myGlobalData.vPozicIgrok12(ipz12, 0) '1-карта на игрок12
                                        ' Cols 1, 2 and 3 are the three cards the k search
                                        ' compares with iaP1 and iaP2. The card that matches is
                                        ' set aside, and the other two become ia2_p1 and
                                        ' ipz12_1_1.
                                        ia1 = myGlobalData.vPozicIgrok12(ipz12, 1) '2-ра на игрок12
                                        ia2 = myGlobalData.vPozicIgrok12(ipz12, 2) '3-та на игрок12
                                        ipz12_1 = myGlobalData.vPozicIgrok12(ipz12, 3) '4-та на игрок12
                                        ' Cols 4 and 5 only gate this row through fAdvantage_loss.
                                        ' Cols 6 and 7 are kept for the comparison with the second
                                        ' 15-row's cols 1, 2 and 3.
                                        ipz12_2 = myGlobalData.vPozicIgrok12(ipz12, 4) '5-та на игрок12
                                        ipz12_3 = myGlobalData.vPozicIgrok12(ipz12, 5)
                                        ipz12_4_1 = myGlobalData.vPozicIgrok12(ipz12, 6) '6-та на игрок12
                                        ipz12_4_2 = myGlobalData.vPozicIgrok12(ipz12, 7)
                                        ' A 12-row is dropped here, before the pairing work, when
                                        ' fAdvantage_loss is true for either col 4 or col 5.
                                        If Not f2.fAdvantage_loss(ipz12_2) And Not f2.fAdvantage_loss(ipz12_3) Then

                                            ' ig27 already equals ipz15P1 or ipz15P2 from the
                                            ' outer Case, so one of the two blocks always sets j.
                                            ' ipz15P_x becomes the other card of the 15-row pair.
                                            ' If both pair cards are equal, ipz15P_x is that same
                                            ' card.
                                            j = 0

                                            ' Example: ipz15P1 = 3 and ipz15P2 = 8, with a 12-row
                                            ' starting on 8. This block does not match, the next
                                            ' sets ipz15P_x = 3, and fAdvantage_loss(3) is checked
                                            ' before the second 15-row scan.
                                            If j = 0 Then

                                                Select Case ig27

                                                    Case ipz15P1
                                                        ipz15P_x = ipz15P2
                                                        j = 1

                                                End Select
                                            End If
                                            If j = 0 Then

                                                Select Case ig27

                                                    Case ipz15P2
                                                        ipz15P_x = ipz15P1
                                                        j = 1

                                                End Select
                                            End If

                                            ' The six blocks run in a fixed order: ia1, then ia2,
                                            ' then ipz12_1, each tried against iaP1 before iaP2,
                                            ' and the first match wins. Example: iaP1 = 5, iaP2 =
                                            ' 9, ia1 = 7, ia2 = 9, ipz12_1 = 4. ia1 fails both
                                            ' tests, and ia2 fails against 5 but matches 9. So
                                            ' ipz27_12 = 9, ipz27P1_1 = 5, ia2_p1 = 7 and
                                            ' ipz12_1_1 = 4.
                                            k = 0

                                            If k = 0 Then

                                                ' When a 12-row holds both pair cards, say ia1 =
                                                ' iaP2 and ia2 = iaP1, only the ia1 match is taken,
                                                ' and iaP1 stays among the leftovers as ia2_p1.
                                                Select Case ia1

                                                    Case iaP1

                                                        ' Across all six blocks, ipz27_12 is the 27-row pair
                                                        ' card that matched and ipz27P1_1 is the other one.
                                                        ' ia2_p1 and ipz12_1_1 are the two of cols 1 to 3
                                                        ' that did not match.
                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP2
                                                        ipz27_12 = iaP1
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ia1

                                                    Case iaP2

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP1
                                                        ipz27_12 = iaP2
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ia2

                                                    ' A match at col 2 makes col 1 (ia1) the leftover in
                                                    ' ia2_p1, while col 3 stays in ipz12_1_1.
                                                    Case iaP1
                                                        ia2_p1 = ia1
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP2
                                                        ipz27_12 = iaP1

                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ia2

                                                    Case iaP2

                                                        ia2_p1 = ia1
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP1
                                                        ipz27_12 = iaP2
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ipz12_1

                                                    ' A match at col 3 leaves cols 1 and 2. Here col 2
                                                    ' goes to ia2_p1 and col 1 to ipz12_1_1.
                                                    Case iaP1

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ia1
                                                        ipz27P1_1 = iaP2
                                                        ipz27_12 = iaP1
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ipz12_1

                                                    Case iaP2

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ia1
                                                        ipz27P1_1 = iaP1
                                                        ipz27_12 = iaP2
                                                        k = 1

                                                End Select
                                            End If

                                            ' k stays 0 when the 12-row shares no card with the
                                            ' 27-row pair, and the row is skipped.
                                            If j = 1 And k = 1 Then

                                                ' Checks the unmatched card of each pair. The extra
                                                ' test depends on myGlobalData.Igrok. "0" skips it,
                                                ' and "+" also requires fAdvantage_prize_4Z_2 to be
                                                ' false for ipz27P1_1. Any other value rejects the
                                                ' combination. And does not short-circuit in VB, so
                                                ' every call in this condition runs even after an
                                                ' earlier one is already false.
                                                If Not f2.fAdvantage_loss(ipz15P_x) And Not f2.fAdvantage_loss(ipz27P1_1) And (myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And Not f2.fAdvantage_prize_4Z_2(ipz27P1_1))) Then

                                                    ' The second 15-row scan covers the whole table
                                                    ' again. Nothing keeps it from picking the first
                                                    ' 15-row (ipz15) when that row's start card is also
                                                    ' a leftover, so one row can fill both links.
                                                    For ipz15_x = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                                        ' The l step below reads ig2 before the 20-row loop
                                                        ' overwrites it, so that step has to stay ahead of
                                                        ' the loop.
                                                        ig2 = myGlobalData.vPozicIgrok15(ipz15_x, 0)

                                                        Select Case ig2

                                                            ' Both leftover cards can start a 15-row, so one
                                                            ' 12-row can reach the block below more than once.
                                                            Case ia2_p1, ipz12_1_1

                                                                poz15_3 = myGlobalData.vPozicIgrok15(ipz15_x, 0)
                                                                ' ipz15_3_1 and ipz15_3_2 are the second 15-row
                                                                ' pair. They must differ from the 12-row's cols 6
                                                                ' and 7, and they choose which 20-rows are read.
                                                                ipz15_3_1 = myGlobalData.vPozicIgrok15(ipz15_x, 1) '3-та на игрок15
                                                                ipz15_3_2 = myGlobalData.vPozicIgrok15(ipz15_x, 2) '4-та на игрок15
                                                                ipz15_3_3 = myGlobalData.vPozicIgrok15(ipz15_x, 6) '2-ра на игрок15
                                                                ipz15_3_4 = myGlobalData.vPozicIgrok15(ipz15_x, 7)
                                                                ipz15_33 = myGlobalData.vPozicIgrok15(ipz15_x, 3)

                                                                ' Example: ipz12_4_1 = 10 and ipz15_3_2 = 10 rejects
                                                                ' this 15-row even when every other test passes. The
                                                                ' same holds for ipz27_2 equal to ipz15_33.
                                                                If ipz12_4_1 <> ipz15_33 And ipz12_4_2 <> ipz15_33 And ipz12_4_1 <> ipz15_3_1 And ipz12_4_2 <> ipz15_3_1 And ipz12_4_1 <> ipz15_3_2 And ipz12_4_2 <> ipz15_3_2 And ipz27_1 <> ipz15_33 And ipz27_2 <> ipz15_33 And Not f2.fAdvantage_loss(ipz15_3_3) And Not f2.fAdvantage_loss(ipz15_3_4) Then

                                                                    ' Example: leftovers ia2_p1 = 7 and ipz12_1_1 = 4,
                                                                    ' with a second 15-row starting on 4. The first
                                                                    ' block does not match, the second sets ia2 = 7, and
                                                                    ' 7 must then pass fAdvantage_loss. If both
                                                                    ' leftovers are the same card, the first block
                                                                    ' matches and ia2 becomes that card.
                                                                    l = 0

                                                                    If l = 0 Then

                                                                        Select Case ig2

                                                                            Case ia2_p1

                                                                                ' ia2 is reused for the leftover card this 15-row
                                                                                ' did not start on. Its 12-row value was already
                                                                                ' used by the k search and is read again for the
                                                                                ' next 12-row, so overwriting it here does not
                                                                                ' change that search.
                                                                                ia2 = ipz12_1_1
                                                                                l = 1

                                                                        End Select

                                                                    End If

                                                                    If l = 0 Then

                                                                        Select Case ig2

                                                                            Case ipz12_1_1

                                                                                ia2 = ia2_p1
                                                                                l = 1

                                                                        End Select

                                                                    End If

                                                                    ' l is 1 whenever this point is reached, since ig2
                                                                    ' already matched one of the two leftovers in the
                                                                    ' Case above and has not changed since.
                                                                    If l = 1 Then

                                                                        ' Failing this test skips the whole 20-row scan for
                                                                        ' this second 15-row, but the next second 15-row is
                                                                        ' still tried.
                                                                        If Not f2.fAdvantage_loss(ia2) Then

                                                                            ' Looks at 20-rows starting on either card of the
                                                                            ' second 15-row's pair. Col 1 of the 20-row must
                                                                            ' pass, and so must the other pair card ia1_1.
                                                                            For ipz20x = 0 To myGlobalData.vNumPozicIgrok20 - 1

                                                                                ' ig2 now takes the 20-row start. The Case on the
                                                                                ' second 15-row start and the l step are already
                                                                                ' done, so this overwrite only feeds the m step.
                                                                                ig2 = myGlobalData.vPozicIgrok20(ipz20x, 0)

                                                                                Select Case ig2

                                                                                    Case ipz15_3_1, ipz15_3_2

                                                                                        ' Only cols 0 and 1 of a 20-row are read. Col 0
                                                                                        ' picks the row, and col 1 is the one card it adds
                                                                                        ' to the test.
                                                                                        ipz20 = myGlobalData.vPozicIgrok20(ipz20x, 1)

                                                                                        If Not f2.fAdvantage_loss(ipz20) Then

                                                                                            ' ig2 equals ipz15_3_1 or ipz15_3_2 here, so m
                                                                                            ' always becomes 1 and ia1_1 is the other pair card.
                                                                                            m = 0

                                                                                            ' Example: ipz15_3_1 = 2 and ipz15_3_2 = 12, with a
                                                                                            ' 20-row starting on 12. This block does not match,
                                                                                            ' and the next sets ia1_1 = 2.
                                                                                            If m = 0 Then

                                                                                                Select Case ig2

                                                                                                    Case ipz15_3_1

                                                                                                        ia1_1 = ipz15_3_2
                                                                                                        m = 1

                                                                                                End Select

                                                                                            End If

                                                                                            If m = 0 Then

                                                                                                Select Case ig2

                                                                                                    Case ipz15_3_2

                                                                                                        ia1_1 = ipz15_3_1
                                                                                                        m = 1

                                                                                                End Select

                                                                                            End If

                                                                                            ' The tests on ia1_1, d and ipz27_12 are repeated
                                                                                            ' for each matching 20-row, even though d and
                                                                                            ' ipz27_12 stay fixed for the current 12-row and
                                                                                            ' 27-row. Between 20-rows under one second 15-row,
                                                                                            ' only ia1_1 and ipz20 can change.
                                                                                            If m = 1 Then

                                                                                                If Not f2.fAdvantage_loss(ia1_1) Then

                                                                                                    ' Cross-check: ipz27_12 is marked only if d passes,
                                                                                                    ' and d is marked only if ipz27_12 passes, so either
                                                                                                    ' call can fire without the other. Calls are not
                                                                                                    ' deduplicated here. Every further matching 20-row,
                                                                                                    ' 15-row, 12-row or 27-row repeats them for the same
                                                                                                    ' cards.
                                                                                                    If Not f2.fAdvantage_loss(d) Then

                                                                                                        ' Fourth argument 2 marks the player side.
                                                                                                        fMass3_Mass26(ipz27_12, -1, 3, 2, -1, -1, -1, -1)

                                                                                                    End If

                                                                                                    If Not f2.fAdvantage_loss(ipz27_12) Then

                                                                                                        ' d equals one card of the first 15-row pair
                                                                                                        ' (ipz15P1 or ipz15P2). So this call passes a 15-row
                                                                                                        ' pair card, while the call above passes a 27-row
                                                                                                        ' pair card.
                                                                                                        fMass3_Mass26(d, -1, 3, 2, -1, -1, -1, -1)

                                                                                                    End If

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

                                                End If

                                            End If

                                        End If

                                End Select

                            Next

                        End If

                End Select

            Next

        Next

        ' Opponent pass. It runs the same chain over the Protivnik tables with the checks swapped.
        ' fAdvantage_prize_4Z stands where the player pass uses fAdvantage_loss, fAdvantage_loss_2
        ' where it uses fAdvantage_prize_4Z_2, and Protivnik replaces Igrok. Keep the two passes
        ' in step when changing either.
        For ipz27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

            ' The five columns read here are the same as in the player pass, with the pair at cols
            ' 1 and 2 and the cards kept apart from 15-row col 3 at cols 3 and 4. Only the table
            ' and its count change.
            ig1 = myGlobalData.vPozicProtivnik27(ipz27, 0) '1-карта на игрок27
            iaP1 = myGlobalData.vPozicProtivnik27(ipz27, 1) '3-та на игрок27
            iaP2 = myGlobalData.vPozicProtivnik27(ipz27, 2) '4-та на игрок27
            ipz27_1 = myGlobalData.vPozicProtivnik27(ipz27, 3) '2-ра на игрок27
            ipz27_2 = myGlobalData.vPozicProtivnik27(ipz27, 4)

            ' The 15-row scan restarts for each Protivnik 27-row and reads the first
            ' vNumPozicProtivnik15 rows.
            For ipz15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                ig2 = myGlobalData.vPozicProtivnik15(ipz15, 0)

                Select Case ig2

                    Case ig1

                        ipz15_1 = myGlobalData.vPozicProtivnik15(ipz15, 0)
                        ' ipz15P1 and ipz15P2 key the Protivnik 12-row scan just as in the player
                        ' pass.
                        ipz15P1 = myGlobalData.vPozicProtivnik15(ipz15, 1) '3-та на игрок15
                        ipz15P2 = myGlobalData.vPozicProtivnik15(ipz15, 2) '4-та на игрок15
                        ipz15_1_1 = myGlobalData.vPozicProtivnik15(ipz15, 6) '2-ра на игрок15
                        ipz15_2_2 = myGlobalData.vPozicProtivnik15(ipz15, 7)
                        ipz15_2 = myGlobalData.vPozicProtivnik15(ipz15, 3)

                        ' The col 3 comparison with the 27-row is unchanged. Only the test on cols
                        ' 6 and 7 switches to fAdvantage_prize_4Z.
                        If ipz27_1 <> ipz15_2 And ipz27_2 <> ipz15_2 And Not f2.fAdvantage_prize_4Z(ipz15_1_1) And Not f2.fAdvantage_prize_4Z(ipz15_2_2) Then

                            ' Each Protivnik 12-row is tested once per surviving Protivnik 27-row
                            ' and 15-row pair.
                            For ipz12 = 0 To myGlobalData.vNumPozicProtivnik12 - 1

                                ig27 = myGlobalData.vPozicProtivnik12(ipz12, 0)

                                Select Case ig27

                                    Case ipz15P1, ipz15P2
                                        'ima 1 do 16 
                                        d = ig27
                                        ia = myGlobalData.vPozicProtivnik12(ipz12, 0) '1-карта на игрок12
                                        ' Cols 1, 2 and 3 feed the same k search as in the player
                                        ' pass.
                                        ia1 = myGlobalData.vPozicProtivnik12(ipz12, 1) '2-ра на игрок12
                                        ia2 = myGlobalData.vPozicProtivnik12(ipz12, 2) '3-та на игрок12
                                        ipz12_1 = myGlobalData.vPozicProtivnik12(ipz12, 3) '4-та на игрок12
                                        ipz12_2 = myGlobalData.vPozicProtivnik12(ipz12, 4) '5-та на игрок12
                                        ipz12_3 = myGlobalData.vPozicProtivnik12(ipz12, 5)
                                        ipz12_4_1 = myGlobalData.vPozicProtivnik12(ipz12, 6) '6-та на игрок12
                                        ipz12_4_2 = myGlobalData.vPozicProtivnik12(ipz12, 7)
                                        ' Cols 4 and 5 must now give false from
                                        ' fAdvantage_prize_4Z for the 12-row to go on.
                                        If Not f2.fAdvantage_prize_4Z(ipz12_2) And Not f2.fAdvantage_prize_4Z(ipz12_3) Then

                                            ' Sets ipz15P_x to the first 15-row pair card the
                                            ' Protivnik 12-row did not start on, using the same
                                            ' two blocks as the player pass.
                                            j = 0

                                            If j = 0 Then

                                                Select Case ig27

                                                    Case ipz15P1
                                                        ipz15P_x = ipz15P2
                                                        j = 1

                                                End Select
                                            End If
                                            If j = 0 Then

                                                Select Case ig27

                                                    Case ipz15P2
                                                        ipz15P_x = ipz15P1
                                                        j = 1

                                                End Select
                                            End If

                                            ' The same six-block order and first-match rule as the
                                            ' player pass apply, so equal cards give the same
                                            ' leftover and pair choices.
                                            k = 0

                                            If k = 0 Then

                                                Select Case ia1

                                                    Case iaP1

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP2
                                                        ipz27_12 = iaP1
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ia1

                                                    Case iaP2

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP1
                                                        ipz27_12 = iaP2
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ia2

                                                    Case iaP1
                                                        ia2_p1 = ia1
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP2
                                                        ipz27_12 = iaP1

                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ia2

                                                    Case iaP2

                                                        ia2_p1 = ia1
                                                        ipz12_1_1 = ipz12_1
                                                        ipz27P1_1 = iaP1
                                                        ipz27_12 = iaP2
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ipz12_1

                                                    Case iaP1

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ia1
                                                        ipz27P1_1 = iaP2
                                                        ipz27_12 = iaP1
                                                        k = 1

                                                End Select
                                            End If

                                            If k = 0 Then

                                                Select Case ipz12_1

                                                    Case iaP2

                                                        ia2_p1 = ia2
                                                        ipz12_1_1 = ia1
                                                        ipz27P1_1 = iaP1
                                                        ipz27_12 = iaP2
                                                        k = 1

                                                End Select
                                            End If

                                            ' Stops here when none of Protivnik 12-row cols 1 to 3
                                            ' equals a Protivnik 27-row pair card.
                                            If j = 1 And k = 1 Then

                                                ' Same "0"/"+" rule as the player pass, read from
                                                ' Protivnik. Any other value skips the combination.
                                                If Not f2.fAdvantage_prize_4Z(ipz15P_x) And Not f2.fAdvantage_prize_4Z(ipz27P1_1) And (myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And Not f2.fAdvantage_loss_2(ipz27P1_1))) Then

                                                    ' The second 15-row is looked up in the Protivnik
                                                    ' table again, and it may again be the first 15-row
                                                    ' itself.
                                                    For ipz15_x = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                        ig2 = myGlobalData.vPozicProtivnik15(ipz15_x, 0)

                                                        Select Case ig2

                                                            Case ia2_p1, ipz12_1_1

                                                                poz15_3 = myGlobalData.vPozicProtivnik15(ipz15_x, 0)
                                                                ipz15_3_1 = myGlobalData.vPozicProtivnik15(ipz15_x, 1) '3-та на игрок15
                                                                ipz15_3_2 = myGlobalData.vPozicProtivnik15(ipz15_x, 2) '4-та на игрок15
                                                                ipz15_3_3 = myGlobalData.vPozicProtivnik15(ipz15_x, 6) '2-ра на игрок15
                                                                ipz15_3_4 = myGlobalData.vPozicProtivnik15(ipz15_x, 7)
                                                                ipz15_33 = myGlobalData.vPozicProtivnik15(ipz15_x, 3)

                                                                ' The eight distinctness tests are the player ones.
                                                                ' Only cols 6 and 7 move to fAdvantage_prize_4Z.
                                                                If ipz12_4_1 <> ipz15_33 And ipz12_4_2 <> ipz15_33 And ipz12_4_1 <> ipz15_3_1 And ipz12_4_2 <> ipz15_3_1 And ipz12_4_1 <> ipz15_3_2 And ipz12_4_2 <> ipz15_3_2 And ipz27_1 <> ipz15_33 And ipz27_2 <> ipz15_33 And Not f2.fAdvantage_prize_4Z(ipz15_3_3) And Not f2.fAdvantage_prize_4Z(ipz15_3_4) Then

                                                                    ' Picks the other leftover into ia2 exactly as the
                                                                    ' player l step does. ig2 must still hold the second
                                                                    ' 15-row start here.
                                                                    l = 0

                                                                    If l = 0 Then

                                                                        Select Case ig2

                                                                            Case ia2_p1

                                                                                ia2 = ipz12_1_1
                                                                                l = 1

                                                                        End Select

                                                                    End If

                                                                    If l = 0 Then

                                                                        Select Case ig2

                                                                            Case ipz12_1_1

                                                                                ia2 = ia2_p1
                                                                                l = 1

                                                                        End Select

                                                                    End If

                                                                    ' As in the player pass, l is 1 whenever this point
                                                                    ' is reached.
                                                                    If l = 1 Then

                                                                        If Not f2.fAdvantage_prize_4Z(ia2) Then

                                                                            ' Only the first vNumPozicProtivnik20 rows are
                                                                            ' scanned, and only those starting on the second
                                                                            ' 15-row pair go on.
                                                                            For ipz20x = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                                                                                ig2 = myGlobalData.vPozicProtivnik20(ipz20x, 0)

                                                                                Select Case ig2

                                                                                    Case ipz15_3_1, ipz15_3_2

                                                                                        ' Col 1 of the Protivnik 20-row must give false from
                                                                                        ' fAdvantage_prize_4Z.
                                                                                        ipz20 = myGlobalData.vPozicProtivnik20(ipz20x, 1)

                                                                                        If Not f2.fAdvantage_prize_4Z(ipz20) Then

                                                                                            ' ia1_1 becomes the second 15-row pair card this
                                                                                            ' 20-row did not start on.
                                                                                            m = 0

                                                                                            If m = 0 Then

                                                                                                Select Case ig2

                                                                                                    Case ipz15_3_1

                                                                                                        ia1_1 = ipz15_3_2
                                                                                                        m = 1

                                                                                                End Select

                                                                                            End If

                                                                                            If m = 0 Then

                                                                                                Select Case ig2

                                                                                                    Case ipz15_3_2

                                                                                                        ia1_1 = ipz15_3_1
                                                                                                        m = 1

                                                                                                End Select

                                                                                            End If

                                                                                            If m = 1 Then

                                                                                                ' The other pair card ia1_1 gates both calls below.
                                                                                                ' If it fails, neither d nor ipz27_12 is passed for
                                                                                                ' this 20-row.
                                                                                                If Not f2.fAdvantage_prize_4Z(ia1_1) Then

                                                                                                    If Not f2.fAdvantage_prize_4Z(d) Then

                                                                                                        ' Fourth argument 1 marks the opponent side.
                                                                                                        fMass3_Mass26(ipz27_12, -1, 3, 1, -1, -1, -1, -1)

                                                                                                    End If

                                                                                                    ' d is the Protivnik 12-row start, one card of the
                                                                                                    ' first Protivnik 15-row pair. It is passed only
                                                                                                    ' when ipz27_12 gives false from
                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                    If Not f2.fAdvantage_prize_4Z(ipz27_12) Then

                                                                                                        fMass3_Mass26(d, -1, 3, 1, -1, -1, -1, -1)

                                                                                                    End If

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

                                                End If

                                            End If

                                        End If

                                End Select

                            Next

                        End If

                End Select

            Next

        Next

    End Sub

    ''' <summary>
    ''' Per side, links a 15-row to a 24-row that starts on the same card. It also links to a second
    ''' 24-row that starts on one of the 15-row's pair (cols 1, 2). When both 24-rows pass, the
    ''' cards at cols 1, 4 and 5 of each are marked in six calls. The third argument is 8, and the
    ''' fourth is 2 for the player or 1 for the opponent. A card found in both rows, or reached
    ''' through several rows, is passed more than once.
    ''' </summary>
    Private Sub fF2_3_3()


        ' All values are declared once for both passes. ig3 and ipz24_2_2 are each written by the
        ' first and then the second 24-row scan, so their value depends on which loop wrote last.
        Dim ig1, ig2, ig3, j As Integer
        ' ipz15_x holds col 3 of the 15-row and is the one card compared across rows. Neither
        ' 24-row may hold it at col 2 or col 3.
        Dim ipz15_1, ipz15_2, ipz15_1_1, ipz15_2_2, ipz15_x As Integer
        ' ipz24_1, ipz24_2 and ipz24_3 hold cols 1, 4 and 5 of the first 24-row. These cards are
        ' both tested and later passed to fMass3_Mass26.
        Dim ipz24_1, ipz24_2, ipz24_3, ipz24_1_1, ipz24_2_2, ig3x As Integer
        ' The ipz24_s* set holds the same cols 1, 4 and 5 for the second 24-row, and ipz24_1_2
        ' holds its col 2.
        Dim ipz24_s1, ipz24_s2, ipz24_s3, ipz24_1_2, ig3_ As Integer

        ' Only the first vNumPozicIgrok15 rows are read. Each 15-row is handled on its own and can
        ' yield any number of first and second 24-row pairs.
        For ipz15 = 0 To myGlobalData.vNumPozicIgrok15 - 1

            ' ig2 is the card the first 24-row must start on. ipz15_1 and ipz15_2 are the cards
            ' the second 24-row may start on.
            ig2 = myGlobalData.vPozicIgrok15(ipz15, 0)
            ipz15_1 = myGlobalData.vPozicIgrok15(ipz15, 1)
            ipz15_2 = myGlobalData.vPozicIgrok15(ipz15, 2)

            ipz15_1_1 = myGlobalData.vPozicIgrok15(ipz15, 6)
            ipz15_2_2 = myGlobalData.vPozicIgrok15(ipz15, 7)
            ipz15_x = myGlobalData.vPozicIgrok15(ipz15, 3)

            ' Cols 6 and 7 gate the whole 15-row. Col 3 (ipz15_x) must not appear at col 2 or 3 of
            ' either 24-row.
            If Not f2.fAdvantage_loss(ipz15_1_1) And Not f2.fAdvantage_loss(ipz15_2_2) Then

                ' The first-link scan reads the first vNumPozicIgrok24 rows, and several of them
                ' may start on ig2.
                For ipz24 = 0 To myGlobalData.vNumPozicIgrok24 - 1

                    ' The second scan overwrites ig3. The If below has used it by then, and the
                    ' next step of this loop reads it again.
                    ig3 = myGlobalData.vPozicIgrok24(ipz24, 0)

                    ' A plain If does here what Select Case does elsewhere: only an exactly equal
                    ' start card goes on.
                    If ig3 = ig2 Then

                        ' Cols 1, 4 and 5 are tested with fAdvantage_loss and later passed on.
                        ' Cols 2 and 3 are only compared with ipz15_x.
                        ipz24_1 = myGlobalData.vPozicIgrok24(ipz24, 1)
                        ipz24_2 = myGlobalData.vPozicIgrok24(ipz24, 4)
                        ipz24_3 = myGlobalData.vPozicIgrok24(ipz24, 5)

                        ipz24_1_1 = myGlobalData.vPozicIgrok24(ipz24, 2)
                        ipz24_2_2 = myGlobalData.vPozicIgrok24(ipz24, 3)
                        ig3x = myGlobalData.vPozicIgrok24(ipz24, 0)

                        ' Example: ipz15_x = 7 with col 2 of this 24-row also 7 rejects the row,
                        ' whatever fAdvantage_loss gives for its cols 1, 4 and 5.
                        If ipz15_x <> ipz24_1_1 And ipz15_x <> ipz24_2_2 And Not f2.fAdvantage_loss(ipz24_1) And Not f2.fAdvantage_loss(ipz24_2) And Not f2.fAdvantage_loss(ipz24_3) Then


                            ' The whole 24-row table is scanned again for each first 24-row that
                            ' passes. This includes that row itself when the 15-row's col 0 also
                            ' appears at the 15-row's col 1 or 2, so one 24-row can fill both
                            ' links.
                            For ipz24_ = 0 To myGlobalData.vNumPozicIgrok24 - 1

                                ig3 = myGlobalData.vPozicIgrok24(ipz24_, 0)

                                Select Case ig3

                                    Case ipz15_1, ipz15_2

                                        ' The second row is tested on the same columns as the
                                        ' first: cols 1, 4 and 5 through fAdvantage_loss, and cols
                                        ' 2 and 3 against ipz15_x.
                                        ipz24_s1 = myGlobalData.vPozicIgrok24(ipz24_, 1)
                                        ipz24_s2 = myGlobalData.vPozicIgrok24(ipz24_, 4)
                                        ipz24_s3 = myGlobalData.vPozicIgrok24(ipz24_, 5)

                                        ipz24_1_2 = myGlobalData.vPozicIgrok24(ipz24_, 2)
                                        ' ipz24_2_2 now holds the second row's col 3. The first
                                        ' row's col 3 was tested before this loop and is read
                                        ' again from the table on the next outer step.
                                        ipz24_2_2 = myGlobalData.vPozicIgrok24(ipz24_, 3)
                                        ig3_ = myGlobalData.vPozicIgrok24(ipz24_, 0)

                                        If ipz15_x <> ipz24_1_2 And ipz15_x <> ipz24_2_2 And Not f2.fAdvantage_loss(ipz24_s1) And Not f2.fAdvantage_loss(ipz24_s2) And Not f2.fAdvantage_loss(ipz24_s3) Then

                                            ' ig3 equals ipz15_1 or ipz15_2 here, so j always
                                            ' becomes 1. ig1 is the other pair card, and it must
                                            ' pass before anything is marked.
                                            j = 0

                                            ' Example: ipz15_1 = 6 and ipz15_2 = 11, with a second
                                            ' 24-row starting on 11. This block does not match,
                                            ' the next sets ig1 = 6, and fAdvantage_loss(6) gates
                                            ' the calls.
                                            If j = 0 Then

                                                Select Case ig3

                                                    Case ipz15_1
                                                        ig1 = ipz15_2
                                                        j = 1

                                                End Select

                                            End If

                                            If j = 0 Then

                                                Select Case ig3

                                                    Case ipz15_2
                                                        ig1 = ipz15_1
                                                        j = 1

                                                End Select

                                            End If

                                            ' j is 1 whenever this point is reached, so the only
                                            ' gate left is fAdvantage_loss on the pair card ig1.
                                            If j = 1 Then


                                                ' Counting: if one first 24-row pairs with three
                                                ' second 24-rows that all pass, eighteen calls are
                                                ' made in all. The first row's three cards are
                                                ' passed three times each, and each second row's
                                                ' cards once.
                                                If Not f2.fAdvantage_loss(ig1) Then

                                                    ' Marks the second row's cols 1, 4 and 5 first, then
                                                    ' the first row's.
                                                    fMass3_Mass26(ipz24_s1, -1, 8, 2, -1, -1, -1, -1)


                                                    fMass3_Mass26(ipz24_s2, -1, 8, 2, -1, -1, -1, -1)


                                                    fMass3_Mass26(ipz24_s3, -1, 8, 2, -1, -1, -1, -1)

                                                    ' The first row's cards are passed only inside a
                                                    ' passing second row. So a first 24-row with no
                                                    ' passing partner leads to no call at all, even when
                                                    ' its own tests pass.
                                                    fMass3_Mass26(ipz24_1, -1, 8, 2, -1, -1, -1, -1)


                                                    fMass3_Mass26(ipz24_2, -1, 8, 2, -1, -1, -1, -1)

                                                    fMass3_Mass26(ipz24_3, -1, 8, 2, -1, -1, -1, -1)


                                                End If

                                            End If

                                        End If

                                End Select

                            Next

                        End If

                    End If

                Next

            End If


        Next

        ' Opponent pass. fAdvantage_prize_4Z replaces fAdvantage_loss, and the fourth argument is
        ' 1.
        For ipz15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

            ' These are the same column reads as the player pass, taken from vPozicProtivnik15.
            ' ig2, ipz15_1 and ipz15_2 play the same roles.
            ig2 = myGlobalData.vPozicProtivnik15(ipz15, 0)
            ipz15_1 = myGlobalData.vPozicProtivnik15(ipz15, 1)
            ipz15_2 = myGlobalData.vPozicProtivnik15(ipz15, 2)

            ipz15_1_1 = myGlobalData.vPozicProtivnik15(ipz15, 6)
            ipz15_2_2 = myGlobalData.vPozicProtivnik15(ipz15, 7)
            ipz15_x = myGlobalData.vPozicProtivnik15(ipz15, 3)

            ' Cols 6 and 7 of the Protivnik 15-row must both give false from fAdvantage_prize_4Z.
            If Not f2.fAdvantage_prize_4Z(ipz15_1_1) And Not f2.fAdvantage_prize_4Z(ipz15_2_2) Then

                ' Scans the first vNumPozicProtivnik24 rows for a start card equal to ig2.
                For ipz24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                    ig3 = myGlobalData.vPozicProtivnik24(ipz24, 0)

                    If ig3 = ig2 Then

                        ipz24_1 = myGlobalData.vPozicProtivnik24(ipz24, 1)
                        ipz24_2 = myGlobalData.vPozicProtivnik24(ipz24, 4)
                        ipz24_3 = myGlobalData.vPozicProtivnik24(ipz24, 5)

                        ipz24_1_1 = myGlobalData.vPozicProtivnik24(ipz24, 2)
                        ipz24_2_2 = myGlobalData.vPozicProtivnik24(ipz24, 3)
                        ig3x = myGlobalData.vPozicProtivnik24(ipz24, 0)

                        ' The ipz15_x comparison with cols 2 and 3 is unchanged. Cols 1, 4 and 5
                        ' switch to fAdvantage_prize_4Z.
                        If ipz15_x <> ipz24_1_1 And ipz15_x <> ipz24_2_2 And Not f2.fAdvantage_prize_4Z(ipz24_1) And Not f2.fAdvantage_prize_4Z(ipz24_2) And Not f2.fAdvantage_prize_4Z(ipz24_3) Then

                            ' The full Protivnik 24-row table is rescanned for each passing first
                            ' row, and this scan may again pick the first row itself.
                            For ipz24_ = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                ig3 = myGlobalData.vPozicProtivnik24(ipz24_, 0)

                                Select Case ig3

                                    Case ipz15_1, ipz15_2

                                        ipz24_s1 = myGlobalData.vPozicProtivnik24(ipz24_, 1)
                                        ipz24_s2 = myGlobalData.vPozicProtivnik24(ipz24_, 4)
                                        ipz24_s3 = myGlobalData.vPozicProtivnik24(ipz24_, 5)

                                        ipz24_1_2 = myGlobalData.vPozicProtivnik24(ipz24_, 2)
                                        ' ipz24_2_2 is overwritten with the second row's col 3
                                        ' here, as in the player pass.
                                        ipz24_2_2 = myGlobalData.vPozicProtivnik24(ipz24_, 3)
                                        ig3_ = myGlobalData.vPozicProtivnik24(ipz24_, 0)

                                        If ipz15_x <> ipz24_1_2 And ipz15_x <> ipz24_2_2 And Not f2.fAdvantage_prize_4Z(ipz24_s1) And Not f2.fAdvantage_prize_4Z(ipz24_s2) And Not f2.fAdvantage_prize_4Z(ipz24_s3) Then

                                            ' ig1 becomes the Protivnik 15-row pair card the
                                            ' second 24-row did not start on.
                                            j = 0

                                            If j = 0 Then

                                                Select Case ig3

                                                    Case ipz15_1
                                                        ig1 = ipz15_2
                                                        j = 1

                                                End Select

                                            End If

                                            If j = 0 Then

                                                Select Case ig3

                                                    Case ipz15_2
                                                        ig1 = ipz15_1
                                                        j = 1

                                                End Select

                                            End If

                                            If j = 1 Then


                                                ' Only the pair card ig1 is still tested here. The
                                                ' six calls below follow the player order, with the
                                                ' second row's cards first.
                                                If Not f2.fAdvantage_prize_4Z(ig1) Then

                                                    fMass3_Mass26(ipz24_s1, -1, 8, 1, -1, -1, -1, -1)


                                                    fMass3_Mass26(ipz24_s2, -1, 8, 1, -1, -1, -1, -1)


                                                    fMass3_Mass26(ipz24_s3, -1, 8, 1, -1, -1, -1, -1)

                                                    fMass3_Mass26(ipz24_1, -1, 8, 1, -1, -1, -1, -1)


                                                    fMass3_Mass26(ipz24_2, -1, 8, 1, -1, -1, -1, -1)

                                                    fMass3_Mass26(ipz24_3, -1, 8, 1, -1, -1, -1, -1)


                                                End If

                                            End If

                                        End If

                                End Select

                            Next

                        End If

                    End If

                Next

            End If


        Next
    End Sub

End Class
