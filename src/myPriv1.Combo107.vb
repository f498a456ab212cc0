Partial Public Class myPriv1

    ''' <summary>
    ''' Searches the stored formation tables for a chain of linked rows (tables 20, 13, 20 again,
    ''' 27, 24) and stores the first square whose whole chain passes. With n = 2 it walks the
    ''' player's tables using the fAdvantage_loss checks. With n = 1 it walks the opponent's tables
    ''' using the fAdvantage_prize_4Z checks. Any other n does nothing. Rows are tried in table
    ''' order and the first full match ends the search, so reordering a table changes which move is
    ''' picked.
    ''' </summary>
    Private Sub fCombo107(ByVal n As Integer)
        ' All of these locals are Integer squares or flags declared once for the whole method, so
        ' each keeps its last value across loop passes. Every read further down comes after a
        ' fresh assignment on the same path. Each n_My_S flag is set back to 0 just before its
        ' Select Case True, so a 1 left over from an earlier row can never let the next row
        ' through.
        Dim n0, n12, n16_Immediacy, n16_Oppos As Integer
        Dim n13, n13_Oppos, n16, n16_2, n4Z_Oppos, n4Z_Oppos_2, n_My_S As Integer
        Dim n4R_Oppos, n14_Oppos, n13_My, n4Z_My, n4R_My, n14_My, n8_My, n9_My As Integer
        Dim n12_Oppos, n16_Immediacy_Oppos, n16_Oppos_Oppos, n13_Oppos_Oppos, n14_Oppos_Oppos As Integer
        Dim n17, n17_2, n_My_S_2, n30, n30_2, n_My_S_3 As Integer
        Dim n4Z_Oppos_3, n13_Oppos_2, n16_Oppos_2, n13_Oppos_3, n16_Immediacy_Oppos_2 As Integer
        Dim n14_Oppos_2, n16_Immediacy_Oppos_3, n13_Oppos_Oppos_2, n16_Oppos_3, n13_Oppos_4 As Integer
        Dim n0_My, n0_Oppos, n17_Oppos, n_My_S_4, n_My_4Z As Integer

        ' Player side: the checks use fAdvantage_loss and fAdvantage_loss_2, and the result is the
        ' start square n0 of the first full chain.
        If n = 2 Then
            ' The first link walks every player 20 row. When vNumPozicIgrok20 is 0 the range is 0
            ' To -1 and the body never runs, so the method returns without writing vPozicIgrok or
            ' vFlag3. The same holds for every inner table count.
            For i15 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 0 of a 20 row is the square that is finally stored as the answer, and
                ' column 1 is its partner for fPosRoundPos. Columns 3, 4 and 5 are loaded here but
                ' play no part in the checks that follow.
                n0 = myGlobalData.vPozicIgrok20(i15, 0)
                n12 = myGlobalData.vPozicIgrok20(i15, 1)
                n16_Immediacy = myGlobalData.vPozicIgrok20(i15, 3)
                n16_Oppos = myGlobalData.vPozicIgrok20(i15, 4)
                n13_Oppos = myGlobalData.vPozicIgrok20(i15, 5)

                ' VB's And does not short-circuit, so every f2 call in these conditions runs even
                ' after an earlier one is False. Changing And to AndAlso anywhere in this method
                ' changes how often the f2 checks are called.
                If myGlobalData.f2.fPosRoundPos(n0, n12) = True And myGlobalData.f2.fAdvantage_loss(n12) = False Then

                    ' The whole 13 table is scanned again for each 20 row that passes, so the work
                    ' grows with the product of the five table sizes. The matching rows are the
                    ' ones that contain the start square n0.
                    For i16 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                        n13 = myGlobalData.vPozicIgrok13(i16, 0)
                        n4Z_Oppos = myGlobalData.vPozicIgrok13(i16, 3)
                        n4R_Oppos = myGlobalData.vPozicIgrok13(i16, 4)
                        n14_Oppos = myGlobalData.vPozicIgrok13(i16, 5)

                        ' The Case list compares n0 with each listed value in turn using =. A 13
                        ' row is accepted when n0 appears in column 0, 3, 4 or 5. For example, n0
                        ' = 12 matches a row whose column 4 is 12, even when its column 0 is 10.
                        Select Case n0
                            Case n13, n4Z_Oppos, n4R_Oppos, n14_Oppos
                                ' These reads take the same four columns that were already loaded
                                ' into n13, n4Z_Oppos, n4R_Oppos and n14_Oppos. Only the columns 8
                                ' and 9 values below take part in a check.
                                n13_My = myGlobalData.vPozicIgrok13(i16, 0)
                                n4Z_My = myGlobalData.vPozicIgrok13(i16, 3)
                                n4R_My = myGlobalData.vPozicIgrok13(i16, 4)
                                n14_My = myGlobalData.vPozicIgrok13(i16, 5)
                                n8_My = myGlobalData.vPozicIgrok13(i16, 8)
                                n9_My = myGlobalData.vPozicIgrok13(i16, 9)

                                ' Columns 8 and 9 of the matched 13 row must both return False
                                ' from fAdvantage_loss before any square of the row is followed
                                ' further.
                                If myGlobalData.f2.fAdvantage_loss(n8_My) = False And myGlobalData.f2.fAdvantage_loss(n9_My) = False Then
                                    ' Reset so that the Case 1 guard below reflects only this 13
                                    ' row and not a match carried over from an earlier one.
                                    n_My_S = 0
                                    Select Case True
                                        ' The matching branch puts the three squares of the 13 row
                                        ' other than n0 into n16, n16_2 and n4Z_Oppos_2, keeping
                                        ' the column order 0, 3, 4, 5. For example, a row with 10,
                                        ' 11, 12, 13 in those columns and n0 = 12 gives n16 = 10,
                                        ' n16_2 = 11, n4Z_Oppos_2 = 13. If n0 sits in more than
                                        ' one column, the first matching case wins. The Case above
                                        ' lets a row through only when n0 is one of these four
                                        ' columns, so one branch always matches and n_My_S becomes
                                        ' 1.
                                        Case n0 = n13 : n16 = n4Z_Oppos : n16_2 = n4R_Oppos : n4Z_Oppos_2 = n14_Oppos : n_My_S = 1
                                        Case n0 = n4Z_Oppos : n16 = n13 : n16_2 = n4R_Oppos : n4Z_Oppos_2 = n14_Oppos : n_My_S = 1
                                        Case n0 = n4R_Oppos : n16 = n13 : n16_2 = n4Z_Oppos : n4Z_Oppos_2 = n14_Oppos : n_My_S = 1
                                        Case n0 = n14_Oppos : n16 = n13 : n16_2 = n4Z_Oppos : n4Z_Oppos_2 = n4R_Oppos : n_My_S = 1
                                    End Select

                                    ' Because the Case list on n0 admitted only rows where n0 sits
                                    ' in one of the four columns, n_My_S is always 1 when this
                                    ' point is reached.
                                    Select Case n_My_S
                                        Case 1
                                            ' A Select Case True with a lone Case True always runs
                                            ' its body. It only groups the next loop and adds no
                                            ' condition.
                                            Select Case True

                                                Case True
                                                    ' Second link: a player 20 row keyed by one of the
                                                    ' three remaining squares, which itself must pass
                                                    ' fPosRoundPos and the advantage check on its column
                                                    ' 1. n13_Oppos is reused for this row's key, so the
                                                    ' value read from the first 20 row is not kept.
                                                    For i14 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                        n13_Oppos = myGlobalData.vPozicIgrok20(i14, 0)

                                                        ' Only a 20 row whose key is one of the three
                                                        ' squares left over from the 13 row continues. For
                                                        ' the earlier example with n16 = 10, n16_2 = 11 and
                                                        ' n4Z_Oppos_2 = 13, rows keyed 10, 11 or 13 pass and
                                                        ' all other rows are skipped.
                                                        Select Case n13_Oppos
                                                            Case n16, n16_2, n4Z_Oppos_2

                                                                ' n12_Oppos receives the same column 0 key as
                                                                ' n13_Oppos. It is the first argument to
                                                                ' fPosRoundPos, matching how n0 was used for the
                                                                ' first 20 row.
                                                                n12_Oppos = myGlobalData.vPozicIgrok20(i14, 0)

                                                                ' Column 1 of this second 20 row plays the same role
                                                                ' as n12 in the first link. It is the partner for
                                                                ' fPosRoundPos and the square tested by
                                                                ' fAdvantage_loss. Columns 3 to 5 are loaded and not
                                                                ' checked.
                                                                n16_Immediacy_Oppos = myGlobalData.vPozicIgrok20(i14, 1)
                                                                n16_Oppos_Oppos = myGlobalData.vPozicIgrok20(i14, 3)
                                                                n13_Oppos_Oppos = myGlobalData.vPozicIgrok20(i14, 4)
                                                                n14_Oppos_Oppos = myGlobalData.vPozicIgrok20(i14, 5)

                                                                If myGlobalData.f2.fPosRoundPos(n12_Oppos, n16_Immediacy_Oppos) = True And myGlobalData.f2.fAdvantage_loss(n16_Immediacy_Oppos) = False Then

                                                                    ' Reset before choosing the two leftover squares.
                                                                    ' Because the Case list above admitted only keys
                                                                    ' equal to n16, n16_2 or n4Z_Oppos_2, n_My_S_2
                                                                    ' always becomes 1.
                                                                    n_My_S_2 = 0
                                                                    Select Case True
                                                                        ' The two squares of the 13 row still unused after
                                                                        ' this link go to n17 and n17_2, again in the order
                                                                        ' n16, n16_2, n4Z_Oppos_2.
                                                                        Case n13_Oppos = n16 : n17 = n16_2 : n17_2 = n4Z_Oppos_2 : n_My_S_2 = 1
                                                                        ' Example: with n16 = 10, n16_2 = 11, n4Z_Oppos_2 =
                                                                        ' 13 and a second 20 row keyed 11, this branch gives
                                                                        ' n17 = 10 and n17_2 = 13.
                                                                        Case n13_Oppos = n16_2 : n17 = n16 : n17_2 = n4Z_Oppos_2 : n_My_S_2 = 1
                                                                        Case n13_Oppos = n4Z_Oppos_2 : n17 = n16 : n17_2 = n16_2 : n_My_S_2 = 1
                                                                    End Select

                                                                    ' The guard on the flag passes whenever one of the
                                                                    ' three branches above matched, which the Case list
                                                                    ' on n13_Oppos ensures.
                                                                    Select Case n_My_S_2
                                                                        Case 1

                                                                            Select Case True
                                                                                Case True
                                                                                    ' Third link: a 27 row keyed by either leftover
                                                                                    ' square. The other leftover, n30_2, must then pass
                                                                                    ' fAdvantage_loss.
                                                                                    For i27 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                                        ' Column 0 of a 27 row is its key. It has to be one
                                                                                        ' of the two squares left unused by both 20 links.
                                                                                        n30 = myGlobalData.vPozicIgrok27(i27, 0)

                                                                                        Select Case n30
                                                                                            Case n17, n17_2
                                                                                                ' Column 0 is the key again. Columns 1 and 2 are the
                                                                                                ' two squares that can key the 24 row. Columns 3 and
                                                                                                ' 4 are kept for the skip test against the 24 row's
                                                                                                ' columns 2 and 3.
                                                                                                n4Z_Oppos_3 = myGlobalData.vPozicIgrok27(i27, 0)
                                                                                                n13_Oppos_2 = myGlobalData.vPozicIgrok27(i27, 1)
                                                                                                n16_Oppos_2 = myGlobalData.vPozicIgrok27(i27, 2)
                                                                                                n13_Oppos_3 = myGlobalData.vPozicIgrok27(i27, 3)
                                                                                                n16_Immediacy_Oppos_2 = myGlobalData.vPozicIgrok27(i27, 4)

                                                                                                Select Case True
                                                                                                    Case True
                                                                                                        ' Reset before picking the leftover that did not key
                                                                                                        ' the 27 row. The Case n17, n17_2 filter above
                                                                                                        ' ensures that one of the two branches sets the flag
                                                                                                        ' to 1.
                                                                                                        n_My_S_3 = 0
                                                                                                        Select Case True
                                                                                                            ' Example: with n17 = 10 and n17_2 = 13, a 27 row
                                                                                                            ' keyed 13 takes the second branch, so n30_2 = 10 is
                                                                                                            ' the square sent to fAdvantage_loss.
                                                                                                            Case n30 = n17 : n30_2 = n17_2 : n_My_S_3 = 1
                                                                                                            Case n30 = n17_2 : n30_2 = n17 : n_My_S_3 = 1
                                                                                                        End Select

                                                                                                        Select Case n_My_S_3
                                                                                                            Case 1
                                                                                                                ' The 24 table is searched only when that leftover
                                                                                                                ' square returns False. Otherwise the next 27 row is
                                                                                                                ' tried.
                                                                                                                If myGlobalData.f2.fAdvantage_loss(n30_2) = False Then

                                                                                                                    For i24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                                                        ' n30 is reused here as the 24-table key. The 27
                                                                                                                        ' loop reloads n30 at the top of every pass and
                                                                                                                        ' reads it only before this loop starts, so the
                                                                                                                        ' overwrite does not reach the next 27 row. Any code
                                                                                                                        ' added after Next i24 that reads n30 would get the
                                                                                                                        ' last 24 key instead.
                                                                                                                        n30 = myGlobalData.vPozicIgrok24(i24, 0)

                                                                                                                        Select Case n30
                                                                                                                            ' A 24 row is matched when its key equals column 1
                                                                                                                            ' or 2 of the current 27 row. Because both columns
                                                                                                                            ' are listed, a 24 row keyed by either of the two
                                                                                                                            ' squares can complete the chain.
                                                                                                                            Case n13_Oppos_2, n16_Oppos_2
                                                                                                                                ' Columns 1, 4 and 5 of the 24 row go to
                                                                                                                                ' fAdvantage_loss_2. Columns 2 and 3 go only to the
                                                                                                                                ' skip test against the 27 row. Column 0 is kept in
                                                                                                                                ' n0_My, which on this branch is never used as the
                                                                                                                                ' answer.
                                                                                                                                n14_Oppos_2 = myGlobalData.vPozicIgrok24(i24, 1)
                                                                                                                                n16_Immediacy_Oppos_3 = myGlobalData.vPozicIgrok24(i24, 4)
                                                                                                                                n13_Oppos_Oppos_2 = myGlobalData.vPozicIgrok24(i24, 5)
                                                                                                                                n16_Oppos_3 = myGlobalData.vPozicIgrok24(i24, 2)
                                                                                                                                n13_Oppos_4 = myGlobalData.vPozicIgrok24(i24, 3)
                                                                                                                                ' On the player side the stored answer is always n0
                                                                                                                                ' from the first 20 row, so this key takes no part
                                                                                                                                ' in the result.
                                                                                                                                n0_My = myGlobalData.vPozicIgrok24(i24, 0)
                                                                                                                                ' And binds tighter than Or, so this reads (A And B)
                                                                                                                                ' Or (C And D). It is true when the 24 row's columns
                                                                                                                                ' 2 and 3 hold the same two squares as columns 3 and
                                                                                                                                ' 4 of the current 27 row, in either order. Such
                                                                                                                                ' rows fall into the empty branch and are skipped.
                                                                                                                                ' For example, if the 27 row has 5 and 9 in columns
                                                                                                                                ' 3 and 4, a 24 row with 9 and 5 is skipped, while
                                                                                                                                ' one with 5 and 7 goes on to the ElseIf.
                                                                                                                                If n16_Oppos_3 = n13_Oppos_3 And n13_Oppos_4 = n16_Immediacy_Oppos_2 Or n16_Oppos_3 = n16_Immediacy_Oppos_2 And n13_Oppos_4 = n13_Oppos_3 Then
                                                                                                                                ElseIf myGlobalData.f2.fAdvantage_loss_2(n14_Oppos_2) = False And myGlobalData.f2.fAdvantage_loss_2(n16_Immediacy_Oppos_3) = False And myGlobalData.f2.fAdvantage_loss_2(n13_Oppos_Oppos_2) = False Then

                                                                                                                                    ' Reset before picking the 27-row square that did
                                                                                                                                    ' not key this 24 row. The Case list on n30 above
                                                                                                                                    ' ensures that one branch matches.
                                                                                                                                    n_My_S_4 = 0
                                                                                                                                    Select Case True
                                                                                                                                        ' n17_Oppos is the 27-row square, from column 1 or
                                                                                                                                        ' 2, that this 24 row did not start from. It must
                                                                                                                                        ' pass fAdvantage_loss before the move is accepted.
                                                                                                                                        Case n30 = n13_Oppos_2 : n17_Oppos = n16_Oppos_2 : n_My_S_4 = 1
                                                                                                                                        ' Example: if the 27 row has 6 and 11 in columns 1
                                                                                                                                        ' and 2 and this 24 row is keyed 11, this branch
                                                                                                                                        ' sets n17_Oppos = 6.
                                                                                                                                        Case n30 = n16_Oppos_2 : n17_Oppos = n13_Oppos_2 : n_My_S_4 = 1
                                                                                                                                    End Select

                                                                                                                                    Select Case n_My_S_4
                                                                                                                                        Case 1
                                                                                                                                            ' This is the last square check in the chain. Only
                                                                                                                                            ' after it does the start square itself face the
                                                                                                                                            ' fCourseIsResolved_2 and Igrok tests.
                                                                                                                                            If myGlobalData.f2.fAdvantage_loss(n17_Oppos) = False Then
                                                                                                                                                ' This parses as (Igrok = "+" And not dangerous) Or
                                                                                                                                                ' Igrok = "0". The dagger check applies only when
                                                                                                                                                ' Igrok is "+" and is ignored for "0". Any other
                                                                                                                                                ' Igrok value never accepts a move.
                                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(n0, n) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(n0) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                                                    ' The answer is the start square n0 of the outer 20
                                                                                                                                                    ' row, not any square found later in the chain. When
                                                                                                                                                    ' every check passes, vFlag3 is set to 1, and this
                                                                                                                                                    ' is the only path in the player branch that sets
                                                                                                                                                    ' it.
                                                                                                                                                    myGlobalData.vPozicIgrok = n0
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                    ' Exit Sub ends all five nested loops at once. The
                                                                                                                                                    ' first chain in table order that passes is
                                                                                                                                                    ' therefore the one kept, and later rows are never
                                                                                                                                                    ' examined.
                                                                                                                                                    Exit Sub
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                    End Select
                                                                                                                                End If
                                                                                                                        End Select
                                                                                                                    Next i24
                                                                                                                End If
                                                                                                        End Select

                                                                                                End Select

                                                                                        End Select
                                                                                    Next i27
                                                                            End Select

                                                                    End Select
                                                                End If

                                                        End Select
                                                    Next i14
                                            End Select
                                    End Select
                                End If

                        End Select
                    Next i16
                End If
            Next i15
        End If

        ' Opponent side: the same chain over the Protivnik tables, with fAdvantage_prize_4Z and
        ' fAdvantage_prize_4Z_2 in place of the loss checks. The answer is still written to
        ' myGlobalData.vPozicIgrok.
        If n = 1 Then
            ' n_My_4Z counts passes of the Do loop. Pass 0 answers with the 24-row key under the
            ' stricter test, and pass 1 answers with the start square under the lighter test. It
            ' is set before the Do so that the first pass always takes the stricter branch.
            n_My_4Z = 0
            ' The Do has no condition. It ends only through an Exit Do after a match or through
            ' the pass check at the bottom, so it never runs more than twice.
            Do
                ' Both passes walk the same Protivnik tables in the same order with the same
                ' checks. Only the final acceptance test differs, picked by n_My_4Z.
                For i15_Protivnik = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    n0 = myGlobalData.vPozicProtivnik20(i15_Protivnik, 0)
                    n12 = myGlobalData.vPozicProtivnik20(i15_Protivnik, 1)
                    n16_Immediacy = myGlobalData.vPozicProtivnik20(i15_Protivnik, 3)
                    n16_Oppos = myGlobalData.vPozicProtivnik20(i15_Protivnik, 4)
                    n13_Oppos = myGlobalData.vPozicProtivnik20(i15_Protivnik, 5)
                    ' This mirrors the player side, but the square test is fAdvantage_prize_4Z.
                    ' The row continues only when fPosRoundPos holds and n12 returns False.
                    If myGlobalData.f2.fPosRoundPos(n0, n12) = True And myGlobalData.f2.fAdvantage_prize_4Z(n12) = False Then

                        ' The opponent 13 table is searched for rows containing n0 in column 0, 3,
                        ' 4 or 5, exactly as on the player side.
                        For i16_Protivnik = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            n13 = myGlobalData.vPozicProtivnik13(i16_Protivnik, 0)
                            n4Z_Oppos = myGlobalData.vPozicProtivnik13(i16_Protivnik, 3)
                            n4R_Oppos = myGlobalData.vPozicProtivnik13(i16_Protivnik, 4)
                            n14_Oppos = myGlobalData.vPozicProtivnik13(i16_Protivnik, 5)
                            Select Case n0
                                Case n13, n4Z_Oppos, n4R_Oppos, n14_Oppos
                                    n13_My = myGlobalData.vPozicProtivnik13(i16_Protivnik, 0)
                                    n4Z_My = myGlobalData.vPozicProtivnik13(i16_Protivnik, 3)
                                    n4R_My = myGlobalData.vPozicProtivnik13(i16_Protivnik, 4)
                                    n14_My = myGlobalData.vPozicProtivnik13(i16_Protivnik, 5)
                                    n8_My = myGlobalData.vPozicProtivnik13(i16_Protivnik, 8)
                                    n9_My = myGlobalData.vPozicProtivnik13(i16_Protivnik, 9)
                                    ' Columns 8 and 9 of the opponent 13 row must both return
                                    ' False from fAdvantage_prize_4Z.
                                    If myGlobalData.f2.fAdvantage_prize_4Z(n8_My) = False And myGlobalData.f2.fAdvantage_prize_4Z(n9_My) = False Then

                                        ' Reset so that only a match on this row can reach the
                                        ' Case 1 guard below.
                                        n_My_S = 0
                                        Select Case True
                                            ' The split is the same as on the player side. The
                                            ' three squares of the row other than n0 go to n16,
                                            ' n16_2 and n4Z_Oppos_2 in column order 0, 3, 4, 5.
                                            Case n0 = n13 : n16 = n4Z_Oppos : n16_2 = n4R_Oppos : n4Z_Oppos_2 = n14_Oppos : n_My_S = 1
                                            Case n0 = n4Z_Oppos : n16 = n13 : n16_2 = n4R_Oppos : n4Z_Oppos_2 = n14_Oppos : n_My_S = 1
                                            Case n0 = n4R_Oppos : n16 = n13 : n16_2 = n4Z_Oppos : n4Z_Oppos_2 = n14_Oppos : n_My_S = 1
                                            Case n0 = n14_Oppos : n16 = n13 : n16_2 = n4Z_Oppos : n4Z_Oppos_2 = n4R_Oppos : n_My_S = 1
                                        End Select

                                        Select Case n_My_S
                                            Case 1

                                                Select Case True
                                                    Case True
                                                        ' The second link searches the opponent 20 table for
                                                        ' rows keyed by one of those three squares. This
                                                        ' overwrites n13_Oppos with the row key, as on the
                                                        ' player side.
                                                        For i14_Protivnik = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                            n13_Oppos = myGlobalData.vPozicProtivnik20(i14_Protivnik, 0)

                                                            Select Case n13_Oppos
                                                                Case n16, n16_2, n4Z_Oppos_2

                                                                    ' n12_Oppos is the same column 0 key and serves as
                                                                    ' the first argument to fPosRoundPos.
                                                                    n12_Oppos = myGlobalData.vPozicProtivnik20(i14_Protivnik, 0)

                                                                    n16_Immediacy_Oppos = myGlobalData.vPozicProtivnik20(i14_Protivnik, 1)
                                                                    n16_Oppos_Oppos = myGlobalData.vPozicProtivnik20(i14_Protivnik, 3)
                                                                    n13_Oppos_Oppos = myGlobalData.vPozicProtivnik20(i14_Protivnik, 4)
                                                                    n14_Oppos_Oppos = myGlobalData.vPozicProtivnik20(i14_Protivnik, 5)

                                                                    ' The second 20 row must pass fPosRoundPos with its
                                                                    ' column 1 partner, and that partner must return
                                                                    ' False from fAdvantage_prize_4Z.
                                                                    If myGlobalData.f2.fPosRoundPos(n12_Oppos, n16_Immediacy_Oppos) = True And myGlobalData.f2.fAdvantage_prize_4Z(n16_Immediacy_Oppos) = False Then

                                                                        n_My_S_2 = 0
                                                                        Select Case True
                                                                            ' The two squares of the 13 row not used by either
                                                                            ' 20 link go to n17 and n17_2 in the order n16,
                                                                            ' n16_2, n4Z_Oppos_2.
                                                                            Case n13_Oppos = n16 : n17 = n16_2 : n17_2 = n4Z_Oppos_2 : n_My_S_2 = 1
                                                                            Case n13_Oppos = n16_2 : n17 = n16 : n17_2 = n4Z_Oppos_2 : n_My_S_2 = 1
                                                                            Case n13_Oppos = n4Z_Oppos_2 : n17 = n16 : n17_2 = n16_2 : n_My_S_2 = 1
                                                                        End Select

                                                                        Select Case n_My_S_2
                                                                            Case 1

                                                                                Select Case True
                                                                                    Case True
                                                                                        ' The opponent 27 table is searched for rows keyed
                                                                                        ' by either leftover square, with the same column
                                                                                        ' layout as on the player side.
                                                                                        For i27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                                            n30 = myGlobalData.vPozicProtivnik27(i27, 0)

                                                                                            Select Case n30
                                                                                                Case n17, n17_2
                                                                                                    ' Columns 1 and 2 are the candidate keys for the 24
                                                                                                    ' row. Columns 3 and 4 are compared with the 24
                                                                                                    ' row's columns 2 and 3 in the skip test.
                                                                                                    n4Z_Oppos_3 = myGlobalData.vPozicProtivnik27(i27, 0)
                                                                                                    n13_Oppos_2 = myGlobalData.vPozicProtivnik27(i27, 1)
                                                                                                    n16_Oppos_2 = myGlobalData.vPozicProtivnik27(i27, 2)
                                                                                                    n13_Oppos_3 = myGlobalData.vPozicProtivnik27(i27, 3)
                                                                                                    n16_Immediacy_Oppos_2 = myGlobalData.vPozicProtivnik27(i27, 4)

                                                                                                    Select Case True
                                                                                                        Case True
                                                                                                            n_My_S_3 = 0
                                                                                                            Select Case True
                                                                                                                ' As on the player side, n30_2 is the leftover
                                                                                                                ' square that did not key this 27 row. It must
                                                                                                                ' return False from fAdvantage_prize_4Z before the
                                                                                                                ' 24 table is searched.
                                                                                                                Case n30 = n17 : n30_2 = n17_2 : n_My_S_3 = 1
                                                                                                                Case n30 = n17_2 : n30_2 = n17 : n_My_S_3 = 1
                                                                                                            End Select

                                                                                                            Select Case n_My_S_3
                                                                                                                Case 1
                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(n30_2) = False Then

                                                                                                                        ' The 24 loop reuses n30 for the row key. The 27
                                                                                                                        ' loop reloads n30 at its top and does not read it
                                                                                                                        ' after this loop, so the next 27 row is compared
                                                                                                                        ' correctly.
                                                                                                                        For i24_Protivnik = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                                            n30 = myGlobalData.vPozicProtivnik24(i24_Protivnik, 0)

                                                                                                                            Select Case n30
                                                                                                                                Case n13_Oppos_2, n16_Oppos_2
                                                                                                                                    ' Columns 1, 4 and 5 are tested with
                                                                                                                                    ' fAdvantage_prize_4Z_2, columns 2 and 3 feed the
                                                                                                                                    ' skip test, and column 0 is the key.
                                                                                                                                    n14_Oppos_2 = myGlobalData.vPozicProtivnik24(i24_Protivnik, 1)
                                                                                                                                    n16_Immediacy_Oppos_3 = myGlobalData.vPozicProtivnik24(i24_Protivnik, 4)
                                                                                                                                    n13_Oppos_Oppos_2 = myGlobalData.vPozicProtivnik24(i24_Protivnik, 5)
                                                                                                                                    n16_Oppos_3 = myGlobalData.vPozicProtivnik24(i24_Protivnik, 2)
                                                                                                                                    n13_Oppos_4 = myGlobalData.vPozicProtivnik24(i24_Protivnik, 3)
                                                                                                                                    ' n0_Oppos holds this 24 row's key, the square at
                                                                                                                                    ' the end of the chain. Pass 0 stores it as the
                                                                                                                                    ' answer, while pass 1 ignores it and uses n0.
                                                                                                                                    n0_Oppos = myGlobalData.vPozicProtivnik24(i24_Protivnik, 0)
                                                                                                                                    ' Same skip rule as on the player side. A 24 row
                                                                                                                                    ' whose columns 2 and 3 repeat the 27 row's columns
                                                                                                                                    ' 3 and 4, in either order, is passed over.
                                                                                                                                    If n16_Oppos_3 = n13_Oppos_3 And n13_Oppos_4 = n16_Immediacy_Oppos_2 Or n16_Oppos_3 = n16_Immediacy_Oppos_2 And n13_Oppos_4 = n13_Oppos_3 Then
                                                                                                                                    ElseIf myGlobalData.f2.fAdvantage_prize_4Z_2(n14_Oppos_2) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(n16_Immediacy_Oppos_3) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(n13_Oppos_Oppos_2) = False Then

                                                                                                                                        ' Reset before picking the 27-row square, from
                                                                                                                                        ' column 1 or 2, that did not key this 24 row.
                                                                                                                                        n_My_S_4 = 0
                                                                                                                                        Select Case True
                                                                                                                                            Case n30 = n13_Oppos_2 : n17_Oppos = n16_Oppos_2 : n_My_S_4 = 1
                                                                                                                                            Case n30 = n16_Oppos_2 : n17_Oppos = n13_Oppos_2 : n_My_S_4 = 1
                                                                                                                                        End Select

                                                                                                                                        Select Case n_My_S_4
                                                                                                                                            Case 1
                                                                                                                                                ' n17_Oppos must return False from
                                                                                                                                                ' fAdvantage_prize_4Z before either pass may accept
                                                                                                                                                ' the move.
                                                                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(n17_Oppos) = False Then
                                                                                                                                                    ' Everything up to here is identical on both passes,
                                                                                                                                                    ' so pass 1 visits exactly the same chains in the
                                                                                                                                                    ' same order as pass 0. Only this branch changes:
                                                                                                                                                    ' which square is tested and stored, and whether
                                                                                                                                                    ' fCheck_FineTuning2_3_Protivnik is required.
                                                                                                                                                    Select Case n_My_4Z
                                                                                                                                                        Case 0
                                                                                                                                                            ' Pass 0 answers with the square at the end of the
                                                                                                                                                            ' chain, which is the key of the matching 24 row,
                                                                                                                                                            ' not the start square n0. That square must pass
                                                                                                                                                            ' fCourseIsResolved_2 with n (1 on this branch) and
                                                                                                                                                            ' with 2. It must also pass the dagger check when
                                                                                                                                                            ' Igrok is "+", and fCheck_FineTuning2_3_Protivnik.
                                                                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(n0_Oppos, n) = True And myGlobalData.f2.fCourseIsResolved_2(n0_Oppos, 2) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(n0_Oppos) = False Or myGlobalData.Igrok = "0") And myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(n0_Oppos) = True Then
                                                                                                                                                                ' The stored square is the 24 key, so on this pass
                                                                                                                                                                ' the value written to vPozicIgrok can differ from
                                                                                                                                                                ' every first 20 row key.
                                                                                                                                                                myGlobalData.vPozicIgrok = n0_Oppos
                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                ' Exit Do leaves the Do and all five For loops at
                                                                                                                                                                ' once. The pass check at the bottom is then
                                                                                                                                                                ' skipped, so no second pass runs after a pass 0
                                                                                                                                                                ' match.
                                                                                                                                                                Exit Do
                                                                                                                                                            End If
                                                                                                                                                        ' This branch is reached only on the second run of
                                                                                                                                                        ' the scan, after pass 0 found no chain whose end
                                                                                                                                                        ' square passed the stricter test.
                                                                                                                                                        Case 1
                                                                                                                                                            ' Pass 1 is the fallback. It stores the start square
                                                                                                                                                            ' n0 of the same chain and no longer requires
                                                                                                                                                            ' fCheck_FineTuning2_3_Protivnik.
                                                                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(n0, n) = True And myGlobalData.f2.fCourseIsResolved_2(n0, 2) = True And (myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(n0) = False Or myGlobalData.Igrok = "0") Then
                                                                                                                                                                ' Here the answer is the start square n0 of the
                                                                                                                                                                ' outer opponent 20 row. The same chain that failed
                                                                                                                                                                ' pass 0 on its end square can succeed here on its
                                                                                                                                                                ' start square.
                                                                                                                                                                myGlobalData.vPozicIgrok = n0
                                                                                                                                                                vFlag3 = 1
                                                                                                                                                                ' As in pass 0, Exit Do ends the whole scan with the
                                                                                                                                                                ' first accepted chain in table order.
                                                                                                                                                                Exit Do
                                                                                                                                                            End If
                                                                                                                                                    End Select
                                                                                                                                                End If
                                                                                                                                        End Select
                                                                                                                                    End If
                                                                                                                            End Select
                                                                                                                        Next i24_Protivnik
                                                                                                                    End If
                                                                                                            End Select

                                                                                                    End Select
                                                                                            End Select
                                                                                        Next i27
                                                                                End Select

                                                                        End Select

                                                                    End If
                                                            End Select
                                                        Next i14_Protivnik
                                                End Select
                                        End Select
                                    End If
                            End Select
                        Next i16_Protivnik
                    End If
                Next i15_Protivnik
                ' The Do loop runs the whole opponent scan at most twice. On the first pass
                ' n_My_4Z is 0; if nothing matched, it becomes 1 and the scan repeats. On the
                ' second pass n_My_4Z is 1, so this line leaves through Exit Do. A match on either
                ' pass leaves through Exit Do before reaching this line, so the second pass runs
                ' only when the first found nothing.
                If n_My_4Z = 0 Then n_My_4Z += 1 Else Exit Do
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Scans only the opponent's tables for a chain 20, 30, 27, 15, 27, 20 starting at square n0.
    ''' For the first chain that passes every check, it stores n0 in myGlobalData.vPozicIgrok and
    ''' sets vFlag3 = 1. When no chain passes or the tables are empty, it returns without touching
    ''' either.
    ''' </summary>
    Private Sub fProtection_14Z_14_13Z_Plus_13Z_12_Plus_12_23Z_Plus_23Z_24Z()
        ' All locals are Integer squares or flags scoped to the whole method. The method takes no
        ' argument and reads only the Protivnik 20, 30, 27, 15 and 20 tables, always with the
        ' prize checks.
        Dim n0, n12, n16, n16_Oppos, n13_Oppos, n30, n15 As Integer
        Dim n4Z_Oppos, n13_Oppos_2, n16_Immediacy_Oppos As Integer
        Dim n13_Oppos_3, n16_Immediacy_Oppos_2, n13_Oppos_Oppos, n4Z_Oppos_Oppos, n4R_Oppos_Oppos, n16_Oppos_Oppos As Integer
        Dim n17_Oppos, n_My_S_2, n17_Oppos_2, n_My_S_3, n17_Oppos_Oppos, n_My_S_4 As Integer
        Dim n4Z_Oppos_Oppos_2, n13_Oppos_Oppos_2, n16_Oppos_Oppos_2, n13_Oppos_Oppos_3, n16_Immediacy_Oppos_Oppos As Integer
        Dim n0_Oppos, n12_Oppos, n16_Oppos_Oppos_3, n16_Immediacy_Oppos_Oppos_2, n13_Oppos_Oppos_4 As Integer

        ' The outer loop walks every opponent 20 row. When vNumPozicProtivnik20 is 0 the body
        ' never runs and the method returns with vPozicIgrok and vFlag3 untouched.
        For i20_Protivnik = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' n0 is the start square and is the value finally stored. Column 1 is its partner for
            ' fPosRoundPos, and the other columns loaded here are replaced or unused later.
            n0 = myGlobalData.vPozicProtivnik20(i20_Protivnik, 0)
            n12 = myGlobalData.vPozicProtivnik20(i20_Protivnik, 1)
            n16 = myGlobalData.vPozicProtivnik20(i20_Protivnik, 3)
            n16_Oppos = myGlobalData.vPozicProtivnik20(i20_Protivnik, 4)
            n13_Oppos = myGlobalData.vPozicProtivnik20(i20_Protivnik, 5)

            Select Case True
                ' Select Case True with a single Case works as an If. The row continues only when
                ' fPosRoundPos(n0, n12) is True and n12 fails fAdvantage_prize_4Z.
                Case myGlobalData.f2.fPosRoundPos(n0, n12) And myGlobalData.f2.fAdvantage_prize_4Z(n12) = False

                    ' A 30 row only has to exist with key n0; none of its other columns are read.
                    ' If n0 is the key of several 30 rows, the whole inner search runs again for
                    ' each of them.
                    For i30_Protivnik = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        ' The 30 table only confirms that n0 appears as a key there. A row whose
                        ' column 0 differs from n0 is skipped without any other read.
                        n30 = myGlobalData.vPozicProtivnik30(i30_Protivnik, 0)

                        Select Case n30
                            ' When no 30 row is keyed by n0, the 27 search below never runs for
                            ' this 20 row.
                            Case n0

                                ' The first 27 row must also be keyed by the start square n0, so
                                ' the chain begins with a 20, a 30 and a 27 row that all share
                                ' that key.
                                For i27_Protivnik = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                    ' n30 is the shared key variable for the 30, 27, 27 and 20
                                    ' loops here. Each loop reloads it at its top and reads it
                                    ' before its own inner loop starts, so an inner overwrite does
                                    ' not affect the outer comparison. Code placed after an inner
                                    ' Next that reads n30 would see the inner table's last key.
                                    n30 = myGlobalData.vPozicProtivnik27(i27_Protivnik, 0)

                                    Select Case n30
                                        ' Only 27 rows keyed by n0 are used. The key is compared
                                        ' against n0 again even though the 30 match already
                                        ' established it.
                                        Case n0
                                            ' From here on n13_Oppos and n16_Oppos hold columns 1
                                            ' and 2 of this 27 row, replacing the values read from
                                            ' the 20 row.
                                            n4Z_Oppos = myGlobalData.vPozicProtivnik27(i27_Protivnik, 0)
                                            n13_Oppos = myGlobalData.vPozicProtivnik27(i27_Protivnik, 1)
                                            n16_Oppos = myGlobalData.vPozicProtivnik27(i27_Protivnik, 2)
                                            ' Columns 3 and 4 of this first 27 row are not
                                            ' followed as links. They are the squares the 15 row's
                                            ' column 3 and the second 27 row's columns 3 and 4 are
                                            ' compared with.
                                            n13_Oppos_2 = myGlobalData.vPozicProtivnik27(i27_Protivnik, 3)
                                            n16_Immediacy_Oppos = myGlobalData.vPozicProtivnik27(i27_Protivnik, 4)

                                            ' This Case True always runs and adds no condition. It
                                            ' only groups the 15 search.
                                            Select Case True
                                                Case True
                                                    ' The 15 table is searched for rows keyed by column
                                                    ' 1 or column 2 of the first 27 row. For each such
                                                    ' row, the whole rest of the chain is tried.
                                                    For i15_Protivnik = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                        n15 = myGlobalData.vPozicProtivnik15(i15_Protivnik, 0)

                                                        Select Case n15
                                                            Case n13_Oppos, n16_Oppos
                                                                ' For the 15 row: column 0 is the key, columns 1 and
                                                                ' 2 are the squares that can key the second 27 row,
                                                                ' column 3 is compared with the 27 rows, and columns
                                                                ' 6 and 7 are sent to fAdvantage_prize_4Z_2.
                                                                n13_Oppos_3 = myGlobalData.vPozicProtivnik15(i15_Protivnik, 0)
                                                                n16_Immediacy_Oppos_2 = myGlobalData.vPozicProtivnik15(i15_Protivnik, 1)
                                                                n13_Oppos_Oppos = myGlobalData.vPozicProtivnik15(i15_Protivnik, 2)
                                                                n4Z_Oppos_Oppos = myGlobalData.vPozicProtivnik15(i15_Protivnik, 6)
                                                                n4R_Oppos_Oppos = myGlobalData.vPozicProtivnik15(i15_Protivnik, 7)
                                                                n16_Oppos_Oppos = myGlobalData.vPozicProtivnik15(i15_Protivnik, 3)
                                                                ' The 15 row is used only if its column 3 differs
                                                                ' from both columns 3 and 4 of the first 27 row. Its
                                                                ' columns 6 and 7 must also both fail
                                                                ' fAdvantage_prize_4Z_2.
                                                                If n16_Oppos_Oppos <> n13_Oppos_2 And n16_Oppos_Oppos <> n16_Immediacy_Oppos And myGlobalData.f2.fAdvantage_prize_4Z_2(n4Z_Oppos_Oppos) = False And myGlobalData.f2.fAdvantage_prize_4Z_2(n4R_Oppos_Oppos) = False Then

                                                                    ' Reset so that the Case 1 guard reflects only this
                                                                    ' 15 row. The Case list on n15 ensures that one of
                                                                    ' the branches below sets it to 1.
                                                                    n_My_S_2 = 0
                                                                    Select Case True
                                                                        ' n17_Oppos is the 27-row square, from column 1 or
                                                                        ' 2, that the 15 row did not start from.
                                                                        Case n15 = n13_Oppos : n17_Oppos = n16_Oppos : n_My_S_2 = 1
                                                                        ' Example: with the first 27 row holding 6 and 11 in
                                                                        ' columns 1 and 2 and a 15 row keyed 6, the first
                                                                        ' branch gives n17_Oppos = 11. A row keyed 11 comes
                                                                        ' here and gives 6.
                                                                        Case n15 = n16_Oppos : n17_Oppos = n13_Oppos : n_My_S_2 = 1
                                                                    End Select

                                                                    Select Case n_My_S_2
                                                                        Case 1
                                                                            ' The 27-row square not used by the 15 row must
                                                                            ' return False from fAdvantage_prize_4Z before the
                                                                            ' second 27 search starts.
                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(n17_Oppos) = False Then

                                                                                ' The second 27 search reads the same table again,
                                                                                ' this time keyed by column 1 or 2 of the 15 row
                                                                                ' rather than by n0.
                                                                                For i27_Protivnik_2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                                    n30 = myGlobalData.vPozicProtivnik27(i27_Protivnik_2, 0)

                                                                                    Select Case n30
                                                                                        ' Because both columns are listed, a second 27 row
                                                                                        ' keyed by either of the 15 row's link squares can
                                                                                        ' continue the chain.
                                                                                        Case n16_Immediacy_Oppos_2, n13_Oppos_Oppos
                                                                                            ' Columns 1 and 2 of this second 27 row key the
                                                                                            ' final 20 row. Columns 3 and 4 go into the skip
                                                                                            ' test and the comparison with the 15 row's column
                                                                                            ' 3.
                                                                                            n4Z_Oppos_Oppos_2 = myGlobalData.vPozicProtivnik27(i27_Protivnik_2, 0)
                                                                                            n13_Oppos_Oppos_2 = myGlobalData.vPozicProtivnik27(i27_Protivnik_2, 1)
                                                                                            n16_Oppos_Oppos_2 = myGlobalData.vPozicProtivnik27(i27_Protivnik_2, 2)
                                                                                            n13_Oppos_Oppos_3 = myGlobalData.vPozicProtivnik27(i27_Protivnik_2, 3)
                                                                                            n16_Immediacy_Oppos_Oppos = myGlobalData.vPozicProtivnik27(i27_Protivnik_2, 4)

                                                                                            ' As with the 24-row test in fCombo107, a second 27
                                                                                            ' row whose columns 3 and 4 are the first 27 row's
                                                                                            ' columns 3 and 4, in either order, is skipped.
                                                                                            ' Otherwise neither of those columns may equal
                                                                                            ' column 3 of the 15 row.
                                                                                            If n13_Oppos_Oppos_3 = n13_Oppos_2 And n16_Immediacy_Oppos_Oppos = n16_Immediacy_Oppos Or
                                                                                                n13_Oppos_Oppos_3 = n16_Immediacy_Oppos And n16_Immediacy_Oppos_Oppos = n13_Oppos_2 Then
                                                                                            ElseIf n13_Oppos_Oppos_3 <> n16_Oppos_Oppos And n16_Immediacy_Oppos_Oppos <> n16_Oppos_Oppos Then

                                                                                                ' Reset before picking which of the 15 row's columns
                                                                                                ' 1 and 2 did not key this second 27 row.
                                                                                                n_My_S_3 = 0
                                                                                                Select Case True
                                                                                                    ' n17_Oppos_2 is whichever of the 15 row's columns 1
                                                                                                    ' and 2 did not key this 27 row.
                                                                                                    Case n30 = n16_Immediacy_Oppos_2 : n17_Oppos_2 = n13_Oppos_Oppos : n_My_S_3 = 1
                                                                                                    ' Example: if the 15 row holds 3 and 8 in columns 1
                                                                                                    ' and 2 and this 27 row is keyed 8, n17_Oppos_2
                                                                                                    ' becomes 3, and that square is tested next.
                                                                                                    Case n30 = n13_Oppos_Oppos : n17_Oppos_2 = n16_Immediacy_Oppos_2 : n_My_S_3 = 1
                                                                                                End Select

                                                                                                Select Case n_My_S_3
                                                                                                    Case 1

                                                                                                        ' The final 20 search runs only when the unused
                                                                                                        ' 15-row square returns False from
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(n17_Oppos_2) = False Then

                                                                                                            ' The last link searches the opponent 20 table for
                                                                                                            ' rows keyed by column 1 or 2 of the second 27 row.
                                                                                                            ' n30 is reused as the key once more.
                                                                                                            For i20_Protivnik_2 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                                n30 = myGlobalData.vPozicProtivnik20(i20_Protivnik_2, 0)

                                                                                                                Select Case n30
                                                                                                                    Case n13_Oppos_Oppos_2, n16_Oppos_Oppos_2
                                                                                                                        ' Of this final 20 row, only column 1 is tested, by
                                                                                                                        ' fAdvantage_prize_4Z. Unlike the outer 20 row, no
                                                                                                                        ' fPosRoundPos check is made, and the other columns
                                                                                                                        ' loaded here are not checked.
                                                                                                                        n0_Oppos = myGlobalData.vPozicProtivnik20(i20_Protivnik_2, 0)
                                                                                                                        n12_Oppos = myGlobalData.vPozicProtivnik20(i20_Protivnik_2, 1)
                                                                                                                        n16_Oppos_Oppos_3 = myGlobalData.vPozicProtivnik20(i20_Protivnik_2, 3)
                                                                                                                        n16_Immediacy_Oppos_Oppos_2 = myGlobalData.vPozicProtivnik20(i20_Protivnik_2, 4)
                                                                                                                        n13_Oppos_Oppos_4 = myGlobalData.vPozicProtivnik20(i20_Protivnik_2, 5)
                                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(n12_Oppos) = False Then

                                                                                                                            ' Reset before picking the second 27 row's square
                                                                                                                            ' that did not key this 20 row. The Case list on n30
                                                                                                                            ' ensures that one branch matches.
                                                                                                                            n_My_S_4 = 0
                                                                                                                            Select Case True
                                                                                                                                ' n17_Oppos_Oppos is whichever of the second 27
                                                                                                                                ' row's columns 1 and 2 did not key this 20 row.
                                                                                                                                Case n30 = n13_Oppos_Oppos_2 : n17_Oppos_Oppos = n16_Oppos_Oppos_2 : n_My_S_4 = 1
                                                                                                                                ' Example: with the second 27 row holding 2 and 9 in
                                                                                                                                ' columns 1 and 2 and a 20 row keyed 9, this branch
                                                                                                                                ' sets n17_Oppos_Oppos = 2.
                                                                                                                                Case n30 = n16_Oppos_Oppos_2 : n17_Oppos_Oppos = n13_Oppos_Oppos_2 : n_My_S_4 = 1
                                                                                                                            End Select

                                                                                                                            Select Case n_My_S_4
                                                                                                                                Case 1
                                                                                                                                    ' This is the last square check in the chain. If it
                                                                                                                                    ' returns True, the next matching 20 row is tried.
                                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(n17_Oppos_Oppos) = False Then
                                                                                                                                        ' Only fCourseIsResolved_2(n0, 2) gates the move
                                                                                                                                        ' here. Unlike fCombo107, there is no Igrok or
                                                                                                                                        ' dagger check.
                                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(n0, 2) = True Then
                                                                                                                                            ' The stored answer is the start square n0 from the
                                                                                                                                            ' outer 20 row, not the final 20 row's key held in
                                                                                                                                            ' n0_Oppos. vFlag3 is set to 1 only on this path.
                                                                                                                                            myGlobalData.vPozicIgrok = n0
                                                                                                                                            vFlag3 = 1
                                                                                                                                            ' Exit Sub ends all six nested loops, so the first
                                                                                                                                            ' chain in table order that passes every check is
                                                                                                                                            ' the one kept.
                                                                                                                                            Exit Sub
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                            End Select
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            Next i20_Protivnik_2
                                                                                                        End If
                                                                                                End Select

                                                                                            End If
                                                                                    End Select

                                                                                Next i27_Protivnik_2
                                                                            End If
                                                                    End Select
                                                                End If
                                                        End Select
                                                    Next i15_Protivnik
                                            End Select
                                    End Select
                                Next i27_Protivnik

                        End Select
                    Next i30_Protivnik
            End Select
        Next i20_Protivnik
    End Sub

End Class
