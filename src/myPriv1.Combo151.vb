' Scans a six-column table for a chain of five rows, A to E, linked through their column values.
' It uses vPozicIgrok24 when n is 2 and vPozicProtivnik24 when n is 1. Each row is read as a key
' in column 0, a link in column 1, an unordered pair in columns 2/3 and another unordered pair in
' columns 4/5. When a chain passes every pair test and every f2 predicate, one value from row C
' goes into the shared field vPozicIgrok and vFlag3 is set to 1. The whole table is searched at
' most twice: a stricter first pass, then a looser second one that needs no extra f2 test.
Partial Public Class myPriv1

    ''' <summary>
    ''' n picks the branch. With 2 it uses vPozicIgrok24 and the fAdvantage_loss tests; with 1 it
    ''' uses vPozicProtivnik24, the fAdvantage_prize_4Z tests and an extra fCourseIsResolved_2 check
    ''' against 2. Any other n falls through both branches without touching shared state.
    ''' </summary>
    Private Sub fCombo151(ByVal n As Integer)

        ' vItem holds the column-0 key of whichever row an inner loop is testing at the moment.
        Dim vItem As Integer
        Dim vPoz As Integer
        ' vKey1 and vKey2 are partner values taken from rows C and D. Each is read only after its
        ' flag (vInd1 or vInd3) has been set in the same pass through the block, so values left
        ' over from earlier rows are never used.
        Dim vKey1, vKey2 As Integer
        ' Step flags that gate the partner checks on rows C and D. Each is reset to 0 just before
        ' its step, so a result from a previous row E cannot leak into the next one.
        Dim vInd1, vInd2, vInd3 As Integer
        ' vCage becomes 1 once row B's columns 4/5 pair has yielded vNik; it is reset to 0 for
        ' every row E.
        Dim vCage As Integer
        ' Pass number of the Do loop: 0 during the first full scan, 1 during the second.
        Dim vBPoz2 As Integer
        Dim vNik As Integer
        ' Holds the result of a single equality test at a time; it carries nothing between steps.
        Dim vMe As Boolean
        ' Row columns are kept in these variables. Row A uses the odd numbers vItem5 to vItem15,
        ' row B the even numbers vItem6 to vItem16, and row C the odd numbers vItem17 to vItem27.
        ' vItem1 to vItem4 are the loop indices for rows B to E.
        Dim vItem1, vItem2, vItem3, vItem4, vItem5, vItem6, vItem7, vItem8, vItem9, vItem10, vItem11, vItem12, vItem13, vItem14, vItem15, vItem16 As Integer
        Dim vItem17, vItem18, vItem19, vItem20, vItem21, vItem22, vItem23, vItem24, vItem25, vItem26, vItem27, vItem28 As Integer
        ' Row E's columns sit in the odd numbers vItem29 to vItem39; row D's sit in the even
        ' numbers vItem18 to vItem28.
        Dim vItem29, vItem31, vItem33, vItem35, vItem37, vItem39 As Integer

        ' Branch for n = 2 over vPozicIgrok24. It leaves the method with Return as soon as a
        ' candidate is accepted.
        If n = 2 Then

            ' Start with the stricter first pass.
            vBPoz2 = 0

            ' Runs at most twice: the test at the bottom moves vBPoz2 from 0 to 1 after the first
            ' scan and exits after the second. With vNumPozicIgrok24 at 0, every For loop is empty
            ' and both passes do nothing.
            Do

                'From prize cages F/4Z/4F ---------------------------------

                For vPoz = 0 To vNumPozicIgrok24 - 1

                    ' Row A's link. Together with columns 4 and 5 it must pass the fAdvantage_loss
                    ' gate before any inner scan starts. VB's And does not short-circuit, so all
                    ' three f2 calls run for every row.
                    vItem5 = vPozicIgrok24(vPoz, 1)
                    vItem7 = vPozicIgrok24(vPoz, 4)
                    vItem9 = vPozicIgrok24(vPoz, 5)
                    ' Row A's columns 2/3 form the unordered pair that rows B to E must each
                    ' differ from.
                    vItem11 = vPozicIgrok24(vPoz, 2)
                    vItem13 = vPozicIgrok24(vPoz, 3)
                    ' Row A's key, which row B must share.
                    vItem15 = vPozicIgrok24(vPoz, 0)

                    '-----------------------------------------------------

                    If (Not f2.fAdvantage_loss(vItem5)) And (Not f2.fAdvantage_loss(vItem7)) And (Not f2.fAdvantage_loss(vItem9)) Then

                        ' Reached only when fAdvantage_loss is false for row A's columns 1, 4 and
                        ' 5. This scan visits every row with the same key, row A included. Row A
                        ' is then dropped by the pair test, because its columns 2/3 match its own
                        ' exactly.
                        For vItem1 = 0 To vNumPozicIgrok24 - 1

                            ' The key is compared by value, so several rows may share it and each
                            ' one is tried as row B in table order.
                            vItem = vPozicIgrok24(vItem1, 0)

                            If vItem = vItem15 Then

                                ' Row B's link vItem6 selects row C, and its columns 4/5 (vItem8,
                                ' vItem10) later yield vNik. vItem16 equals vItem15 because of the
                                ' key match above.
                                vItem6 = vPozicIgrok24(vItem1, 1)
                                vItem8 = vPozicIgrok24(vItem1, 4)
                                vItem10 = vPozicIgrok24(vItem1, 5)
                                vItem12 = vPozicIgrok24(vItem1, 2)
                                vItem14 = vPozicIgrok24(vItem1, 3)
                                ' vItem16 is the shared key of rows A and B; row C's columns 4/5
                                ' must contain it for vKey1 to be found.
                                vItem16 = vPozicIgrok24(vItem1, 0)

                                'Another cage -------------------------------------

                                If ((vItem12 = vItem11) And (vItem14 = vItem13)) Or ((vItem12 = vItem13) And (vItem14 = vItem11)) Then

                                    'Another Cell

                                Else

                                    ' Reached only when row B's columns 2/3 pair differs from row
                                    ' A's in both orders, for example (12,13) against (10,11).
                                    If True Then

                                        ' Row C is any row whose key equals row B's link vItem6.
                                        For vItem2 = 0 To vNumPozicIgrok24 - 1

                                            vItem = vPozicIgrok24(vItem2, 0)

                                            If vItem = vItem6 Then

                                                ' Row C's key vItem27 and link vItem17 are the only
                                                ' two values this branch can return.
                                                vItem17 = vPozicIgrok24(vItem2, 1)
                                                vItem19 = vPozicIgrok24(vItem2, 4)
                                                vItem21 = vPozicIgrok24(vItem2, 5)
                                                vItem23 = vPozicIgrok24(vItem2, 2)
                                                vItem25 = vPozicIgrok24(vItem2, 3)
                                                ' After these reads, row C is rejected if its
                                                ' columns 2/3 equal row A's pair or its columns 4/5
                                                ' equal row B's, in either order. Otherwise it goes
                                                ' on only when its columns 2/3 equal row B's pair.
                                                vItem27 = vPozicIgrok24(vItem2, 0)

                                                'Another cage -------------------

                                                If ((vItem23 = vItem11) And (vItem25 = vItem13)) Or ((vItem23 = vItem13) And (vItem25 = vItem11)) Or ((vItem19 = vItem8) And (vItem21 = vItem10)) Or ((vItem19 = vItem10) And (vItem21 = vItem8)) Then

                                                    'Another Cell

                                                ElseIf ((vItem23 = vItem12) And (vItem25 = vItem14)) Or ((vItem23 = vItem14) And (vItem25 = vItem12)) Then

                                                    ' Reached only when row C's columns 2/3 differ from
                                                    ' row A's, its columns 4/5 differ from row B's, and
                                                    ' its columns 2/3 equal row B's pair in either
                                                    ' order. Row D is any row keyed by row C's link
                                                    ' vItem17.
                                                    For vItem3 = 0 To vNumPozicIgrok24 - 1

                                                        vItem = vPozicIgrok24(vItem3, 0)

                                                        If vItem = vItem17 Then

                                                            ' Row D's link vItem18 must later equal vKey1, and
                                                            ' one member of its columns 4/5 becomes vKey2.
                                                            vItem18 = vPozicIgrok24(vItem3, 1)
                                                            vItem20 = vPozicIgrok24(vItem3, 4)
                                                            vItem22 = vPozicIgrok24(vItem3, 5)
                                                            vItem24 = vPozicIgrok24(vItem3, 2)
                                                            vItem26 = vPozicIgrok24(vItem3, 3)
                                                            ' Row D is rejected if its columns 2/3 equal row A's
                                                            ' pair, or if its columns 4/5 equal row B's or row
                                                            ' C's pair. It goes on only when its columns 2/3
                                                            ' equal row B's or row C's pair.
                                                            vItem28 = vPozicIgrok24(vItem3, 0)

                                                            'Another cage -------
                                                            If ((vItem24 = vItem11) And (vItem26 = vItem13)) Or ((vItem24 = vItem13) And (vItem26 = vItem11)) Or ((vItem20 = vItem8) And (vItem22 = vItem10)) Or ((vItem20 = vItem10) And (vItem22 = vItem8)) Or ((vItem20 = vItem19) And (vItem22 = vItem21)) Or ((vItem20 = vItem21) And (vItem22 = vItem19)) Then


                                                                'Another Cell

                                                            ElseIf ((vItem24 = vItem12) And (vItem26 = vItem14)) Or ((vItem24 = vItem14) And (vItem26 = vItem12)) Or ((vItem24 = vItem23) And (vItem26 = vItem25)) Or ((vItem24 = vItem25) And (vItem26 = vItem23)) Then

                                                                ' Reached only when row D passed the tests above.
                                                                ' Rows B and C already carry the same pair, so both
                                                                ' alternatives of the last test accept the same
                                                                ' rows. Row E is any row keyed by row D's link
                                                                ' vItem18.
                                                                For vItem4 = 0 To vNumPozicIgrok24 - 1

                                                                    vItem = vPozicIgrok24(vItem4, 0)

                                                                    If vItem = vItem18 Then

                                                                        ' Row E only supplies checks; none of its values is
                                                                        ' returned.
                                                                        vItem29 = vPozicIgrok24(vItem4, 1)
                                                                        vItem31 = vPozicIgrok24(vItem4, 4)
                                                                        vItem33 = vPozicIgrok24(vItem4, 5)
                                                                        vItem35 = vPozicIgrok24(vItem4, 2)
                                                                        vItem37 = vPozicIgrok24(vItem4, 3)
                                                                        ' Row E's columns 2/3 must differ, in both orders,
                                                                        ' from the pairs of rows A, B, C and D.
                                                                        vItem39 = vPozicIgrok24(vItem4, 0)

                                                                        'Another cage -------
                                                                        If ((vItem35 = vItem11) And (vItem37 = vItem13)) Or ((vItem35 = vItem13) And (vItem37 = vItem11)) Or ((vItem35 = vItem12) And (vItem37 = vItem14)) Or ((vItem35 = vItem14) And (vItem37 = vItem12)) Or ((vItem35 = vItem12) And (vItem37 = vItem14)) Or ((vItem35 = vItem14) And (vItem37 = vItem12)) Or ((vItem35 = vItem23) And (vItem37 = vItem25)) Or ((vItem35 = vItem25) And (vItem37 = vItem23)) Or ((vItem35 = vItem23) And (vItem37 = vItem25)) Or ((vItem35 = vItem25) And (vItem37 = vItem23)) Or ((vItem35 = vItem24) And (vItem37 = vItem26)) Or ((vItem35 = vItem26) And (vItem37 = vItem24)) Or ((vItem35 = vItem24) And (vItem37 = vItem26)) Or ((vItem35 = vItem26) And (vItem37 = vItem24)) Then

                                                                            'Another Cell

                                                                        Else

                                                                            ' Reached only when row E's pair matches no earlier
                                                                            ' pair. Its columns 1, 4 and 5 must then each fail
                                                                            ' fAdvantage_loss.
                                                                            If (Not f2.fAdvantage_loss(vItem29)) And (Not f2.fAdvantage_loss(vItem31)) And (Not f2.fAdvantage_loss(vItem33)) Then

                                                                                ' The partner checks below depend only on rows B, C
                                                                                ' and D. They are repeated for every qualifying row
                                                                                ' E, and the first E that reaches an accepted
                                                                                ' candidate decides the result.
                                                                                vCage = 0

                                                                                'Take a first cell
                                                                                If vCage = 0 Then
                                                                                    ' First cell: row B's columns 4/5 must contain row
                                                                                    ' C's link, and vNik becomes the other member.
                                                                                    ' Example: B's (9,4) with C's link 9 gives vNik = 4.
                                                                                    ' The order (4,9) reaches the same value through the
                                                                                    ' second test.
                                                                                    vMe = (vItem8 = vItem17)
                                                                                    If vMe Then
                                                                                        vNik = vItem10
                                                                                        vCage = 1
                                                                                    End If
                                                                                End If

                                                                                ' Tried only when the first comparison failed, so if
                                                                                ' both members equal vItem17, vNik takes vItem10.
                                                                                If vCage = 0 Then
                                                                                    vMe = (vItem10 = vItem17)
                                                                                    If vMe Then
                                                                                        vNik = vItem8
                                                                                        vCage = 1
                                                                                    End If
                                                                                End If

                                                                                'Take a second cell
                                                                                If vCage = 1 Then

                                                                                    ' The member left over from row B must itself fail
                                                                                    ' fAdvantage_loss, or this row E is skipped.
                                                                                    If Not f2.fAdvantage_loss(vNik) Then

                                                                                        ' Second cell: the steps below chain row C's columns
                                                                                        ' 4/5 to row D's link, then row D's columns 4/5 to
                                                                                        ' row C's key.
                                                                                        vInd1 = 0

                                                                                        ' Row C's columns 4/5 must contain row B's key
                                                                                        ' vItem16, and vKey1 is the other member. Example:
                                                                                        ' C's (7,8) with key 7 gives vKey1 = 8.
                                                                                        If vInd1 = 0 Then
                                                                                            vMe = (vItem19 = vItem16)
                                                                                            If vMe Then
                                                                                                vKey1 = vItem21
                                                                                                vInd1 = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' Used only when vItem19 did not match, so when both
                                                                                        ' members equal the key, vKey1 takes vItem21.
                                                                                        If vInd1 = 0 Then
                                                                                            vMe = (vItem21 = vItem16)
                                                                                            If vMe Then
                                                                                                vKey1 = vItem19
                                                                                                vInd1 = 1
                                                                                            End If
                                                                                        End If

                                                                                        ' Without vKey1 there is nothing to compare with row
                                                                                        ' D's link, so the chain stops here.
                                                                                        If vInd1 = 1 Then

                                                                                            vInd2 = 0

                                                                                            ' Row D's link must equal vKey1, which is 8 in the
                                                                                            ' example, linking row C's pair to row D.
                                                                                            If vInd2 = 0 Then
                                                                                                vMe = (vItem18 = vKey1)
                                                                                                If vMe Then vInd2 = 1
                                                                                            End If

                                                                                            ' Reached only when row D's link matched.
                                                                                            If vInd2 = 1 Then

                                                                                                vInd3 = 0

                                                                                                ' Row D's columns 4/5 must contain row C's key
                                                                                                ' vItem27, and vKey2 is the other member. Example:
                                                                                                ' D's (5,6) with C's key 5 gives vKey2 = 6.
                                                                                                If vInd3 = 0 Then
                                                                                                    vMe = (vItem20 = vItem27)
                                                                                                    If vMe Then
                                                                                                        vKey2 = vItem22
                                                                                                        vInd3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Fallback for the reversed order, with D's (6,5)
                                                                                                ' also giving vKey2 = 6.
                                                                                                If vInd3 = 0 Then
                                                                                                    vMe = (vItem22 = vItem27)
                                                                                                    If vMe Then
                                                                                                        vKey2 = vItem20
                                                                                                        vInd3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                ' Row D's pair did not contain row C's key, so no
                                                                                                ' candidate is tried for this row E.
                                                                                                If vInd3 = 1 Then

                                                                                                    ' Final partner gate: vKey2 must fail
                                                                                                    ' fAdvantage_loss before any candidate is
                                                                                                    ' considered.
                                                                                                    If Not f2.fAdvantage_loss(vKey2) Then

                                                                                                        ' First pass: row C's key is tried before row C's
                                                                                                        ' link, and each only when fAdvantage_loss_2 holds
                                                                                                        ' for it. In the worked chain this tries 5 first,
                                                                                                        ' then 9.
                                                                                                        If vBPoz2 = 0 Then

                                                                                                            If f2.fAdvantage_loss_2(vItem27) Then

                                                                                                                ' Needs fCourseIsResolved_2 for n, plus either Igrok
                                                                                                                ' "+" with fCheck_DangerousCagesAtDagger false or
                                                                                                                ' Igrok "0"; any other Igrok value rejects. And
                                                                                                                ' binds tighter than Or and neither short-circuits,
                                                                                                                ' so every f2 call here runs whatever Igrok is.
                                                                                                                If (f2.fCourseIsResolved_2(vItem27, n)) And ((Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(vItem27)) Or (Igrok = "0")) Then

                                                                                                                    ' Acceptance writes both shared result fields and
                                                                                                                    ' leaves the method at once, so later rows and the
                                                                                                                    ' second pass never run.
                                                                                                                    vPozicIgrok = vItem27
                                                                                                                    vFlag3 = 1
                                                                                                                    Return

                                                                                                                End If
                                                                                                            End If

                                                                                                            ' Tried whenever the vItem27 attempt above did not
                                                                                                            ' return, whether or not its own tests ran.
                                                                                                            If f2.fAdvantage_loss_2(vItem17) Then

                                                                                                                ' Same acceptance rule as for row C's key, applied
                                                                                                                ' to row C's link.
                                                                                                                If (f2.fCourseIsResolved_2(vItem17, n)) And ((Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(vItem17)) Or (Igrok = "0")) Then

                                                                                                                    vPozicIgrok = vItem17
                                                                                                                    vFlag3 = 1
                                                                                                                    Return

                                                                                                                End If
                                                                                                            End If

                                                                                                        End If

                                                                                                        ' Second pass only: row C's link is accepted without
                                                                                                        ' the fAdvantage_loss_2 test, and row C's key is not
                                                                                                        ' tried at all. vBPoz2 cannot change during a scan,
                                                                                                        ' so exactly one of the two pass blocks runs for a
                                                                                                        ' given chain.
                                                                                                        If vBPoz2 = 1 Then

                                                                                                            ' The fCourseIsResolved_2 and Igrok rule stays as
                                                                                                            ' strict as in the first pass.
                                                                                                            If (f2.fCourseIsResolved_2(vItem17, n)) And ((Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(vItem17)) Or (Igrok = "0")) Then

                                                                                                                vPozicIgrok = vItem17
                                                                                                                vFlag3 = 1
                                                                                                                ' Returning here also skips the pass switch at the
                                                                                                                ' bottom of the loop.
                                                                                                                Return

                                                                                                            End If

                                                                                                        End If

                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                        End If

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        End If

                                                                    End If

                                                                Next

                                                            End If

                                                        End If

                                                    Next

                                                End If

                                            End If

                                        Next

                                    End If

                                End If

                            End If

                        Next

                    End If

                Next

                ' After a first full scan without a result, switch to the looser second pass.
                ' After the second, leave the loop with nothing written.
                If vBPoz2 = 0 Then vBPoz2 = 1 Else Exit Do

            Loop

        End If

        ' Branch for n = 1. It mirrors the n = 2 branch over vPozicProtivnik24, with
        ' fAdvantage_prize_4Z in place of fAdvantage_loss. It ends with Exit Do instead of Return,
        ' which reaches End Sub all the same because nothing follows this block.
        If n = 1 Then

            ' Reset for the first pass; the n = 2 branch above cannot have run, since n cannot be
            ' both values.
            vBPoz2 = 0

            Do

                'From prize cages F/4Z/4F ---------------------------------

                For vPoz = 0 To vNumPozicProtivnik24 - 1

                    ' Row A is read from vPozicProtivnik24 with the same column layout. The gate
                    ' after these reads requires fAdvantage_prize_4Z to be false for columns 1, 4
                    ' and 5.
                    vItem5 = vPozicProtivnik24(vPoz, 1)
                    vItem7 = vPozicProtivnik24(vPoz, 4)
                    vItem9 = vPozicProtivnik24(vPoz, 5)
                    vItem11 = vPozicProtivnik24(vPoz, 2)
                    vItem13 = vPozicProtivnik24(vPoz, 3)
                    ' Row A's key; every row sharing it is tried as row B.
                    vItem15 = vPozicProtivnik24(vPoz, 0)

                    '-----------------------------------------------------

                    If (Not f2.fAdvantage_prize_4Z(vItem5)) And (Not f2.fAdvantage_prize_4Z(vItem7)) And (Not f2.fAdvantage_prize_4Z(vItem9)) Then

                        ' Row A matches its own key here and is then discarded, because its
                        ' columns 2/3 are identical to themselves.
                        For vItem1 = 0 To vNumPozicProtivnik24 - 1

                            vItem = vPozicProtivnik24(vItem1, 0)

                            If vItem = vItem15 Then

                                vItem6 = vPozicProtivnik24(vItem1, 1)
                                vItem8 = vPozicProtivnik24(vItem1, 4)
                                vItem10 = vPozicProtivnik24(vItem1, 5)
                                vItem12 = vPozicProtivnik24(vItem1, 2)
                                vItem14 = vPozicProtivnik24(vItem1, 3)
                                ' As in the other branch, vItem16 equals row A's key vItem15
                                ' because of the match above.
                                vItem16 = vPozicProtivnik24(vItem1, 0)

                                'Another cage -------------------------------------

                                If ((vItem12 = vItem11) And (vItem14 = vItem13)) Or ((vItem12 = vItem13) And (vItem14 = vItem11)) Then

                                    'Another Cell

                                Else

                                    If True Then

                                        ' Row C is keyed by row B's link, with the same pair rules
                                        ' as the n = 2 branch.
                                        For vItem2 = 0 To vNumPozicProtivnik24 - 1

                                            vItem = vPozicProtivnik24(vItem2, 0)

                                            If vItem = vItem6 Then

                                                vItem17 = vPozicProtivnik24(vItem2, 1)
                                                vItem19 = vPozicProtivnik24(vItem2, 4)
                                                vItem21 = vPozicProtivnik24(vItem2, 5)
                                                vItem23 = vPozicProtivnik24(vItem2, 2)
                                                vItem25 = vPozicProtivnik24(vItem2, 3)
                                                ' Row C's key vItem27 and link vItem17 are the only
                                                ' values this branch can return.
                                                vItem27 = vPozicProtivnik24(vItem2, 0)

                                                'Another cage -------------------

                                                If ((vItem23 = vItem11) And (vItem25 = vItem13)) Or ((vItem23 = vItem13) And (vItem25 = vItem11)) Or ((vItem19 = vItem8) And (vItem21 = vItem10)) Or ((vItem19 = vItem10) And (vItem21 = vItem8)) Then

                                                    'Another Cell

                                                ElseIf ((vItem23 = vItem12) And (vItem25 = vItem14)) Or ((vItem23 = vItem14) And (vItem25 = vItem12)) Then

                                                    ' Row D is keyed by row C's link vItem17. Its
                                                    ' columns 2/3 must equal row B's pair, and its
                                                    ' columns 4/5 must differ from those of rows B and
                                                    ' C.
                                                    For vItem3 = 0 To vNumPozicProtivnik24 - 1

                                                        vItem = vPozicProtivnik24(vItem3, 0)

                                                        If vItem = vItem17 Then

                                                            vItem18 = vPozicProtivnik24(vItem3, 1)
                                                            vItem20 = vPozicProtivnik24(vItem3, 4)
                                                            vItem22 = vPozicProtivnik24(vItem3, 5)
                                                            vItem24 = vPozicProtivnik24(vItem3, 2)
                                                            vItem26 = vPozicProtivnik24(vItem3, 3)
                                                            ' The same rejection and acceptance tests as in the
                                                            ' n = 2 branch follow.
                                                            vItem28 = vPozicProtivnik24(vItem3, 0)

                                                            'Another cage -------
                                                            If ((vItem24 = vItem11) And (vItem26 = vItem13)) Or ((vItem24 = vItem13) And (vItem26 = vItem11)) Or ((vItem20 = vItem8) And (vItem22 = vItem10)) Or ((vItem20 = vItem10) And (vItem22 = vItem8)) Or ((vItem20 = vItem19) And (vItem22 = vItem21)) Or ((vItem20 = vItem21) And (vItem22 = vItem19)) Then


                                                                'Another Cell

                                                            ElseIf ((vItem24 = vItem12) And (vItem26 = vItem14)) Or ((vItem24 = vItem14) And (vItem26 = vItem12)) Or ((vItem24 = vItem23) And (vItem26 = vItem25)) Or ((vItem24 = vItem25) And (vItem26 = vItem23)) Then

                                                                ' Row E is keyed by row D's link, and its columns
                                                                ' 2/3 pair must be unlike that of any of rows A to
                                                                ' D.
                                                                For vItem4 = 0 To vNumPozicProtivnik24 - 1

                                                                    vItem = vPozicProtivnik24(vItem4, 0)

                                                                    If vItem = vItem18 Then

                                                                        vItem29 = vPozicProtivnik24(vItem4, 1)
                                                                        vItem31 = vPozicProtivnik24(vItem4, 4)
                                                                        vItem33 = vPozicProtivnik24(vItem4, 5)
                                                                        vItem35 = vPozicProtivnik24(vItem4, 2)
                                                                        vItem37 = vPozicProtivnik24(vItem4, 3)
                                                                        ' Row E is only checked, never returned.
                                                                        vItem39 = vPozicProtivnik24(vItem4, 0)

                                                                        'Another cage -------
                                                                        If ((vItem35 = vItem11) And (vItem37 = vItem13)) Or ((vItem35 = vItem13) And (vItem37 = vItem11)) Or ((vItem35 = vItem12) And (vItem37 = vItem14)) Or ((vItem35 = vItem14) And (vItem37 = vItem12)) Or ((vItem35 = vItem12) And (vItem37 = vItem14)) Or ((vItem35 = vItem14) And (vItem37 = vItem12)) Or ((vItem35 = vItem23) And (vItem37 = vItem25)) Or ((vItem35 = vItem25) And (vItem37 = vItem23)) Or ((vItem35 = vItem23) And (vItem37 = vItem25)) Or ((vItem35 = vItem25) And (vItem37 = vItem23)) Or ((vItem35 = vItem24) And (vItem37 = vItem26)) Or ((vItem35 = vItem26) And (vItem37 = vItem24)) Or ((vItem35 = vItem24) And (vItem37 = vItem26)) Or ((vItem35 = vItem26) And (vItem37 = vItem24)) Then


                                                                            'Another Cell

                                                                        Else

                                                                            ' Row E's columns 1, 4 and 5 must each fail
                                                                            ' fAdvantage_prize_4Z.
                                                                            If (Not f2.fAdvantage_prize_4Z(vItem29)) And (Not f2.fAdvantage_prize_4Z(vItem31)) And (Not f2.fAdvantage_prize_4Z(vItem33)) Then

                                                                                vCage = 0

                                                                                'Take a first cell
                                                                                If vCage = 0 Then
                                                                                    ' Same first-cell rule as the n = 2 branch: vNik is
                                                                                    ' the member of row B's columns 4/5 pair that does
                                                                                    ' not equal row C's link.
                                                                                    vMe = (vItem8 = vItem17)
                                                                                    If vMe Then
                                                                                        vNik = vItem10
                                                                                        vCage = 1
                                                                                    End If
                                                                                End If

                                                                                If vCage = 0 Then
                                                                                    vMe = (vItem10 = vItem17)
                                                                                    If vMe Then
                                                                                        vNik = vItem8
                                                                                        vCage = 1
                                                                                    End If
                                                                                End If

                                                                                'Take a second cell
                                                                                If vCage = 1 Then

                                                                                    ' The leftover member must fail fAdvantage_prize_4Z.
                                                                                    If Not f2.fAdvantage_prize_4Z(vNik) Then

                                                                                        vInd1 = 0

                                                                                        If vInd1 = 0 Then
                                                                                            ' vKey1 is the partner of row B's key within row C's
                                                                                            ' columns 4/5.
                                                                                            vMe = (vItem19 = vItem16)
                                                                                            If vMe Then
                                                                                                vKey1 = vItem21
                                                                                                vInd1 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If vInd1 = 0 Then
                                                                                            ' Fallback for the reversed order within row C's
                                                                                            ' pair.
                                                                                            vMe = (vItem21 = vItem16)
                                                                                            If vMe Then
                                                                                                vKey1 = vItem19
                                                                                                vInd1 = 1
                                                                                            End If
                                                                                        End If

                                                                                        If vInd1 = 1 Then

                                                                                            vInd2 = 0

                                                                                            If vInd2 = 0 Then
                                                                                                ' Row D's link must equal vKey1.
                                                                                                vMe = (vItem18 = vKey1)
                                                                                                If vMe Then vInd2 = 1
                                                                                            End If

                                                                                            If vInd2 = 1 Then

                                                                                                vInd3 = 0

                                                                                                If vInd3 = 0 Then
                                                                                                    ' vKey2 is the partner of row C's key within row D's
                                                                                                    ' columns 4/5.
                                                                                                    vMe = (vItem20 = vItem27)
                                                                                                    If vMe Then
                                                                                                        vKey2 = vItem22
                                                                                                        vInd3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vInd3 = 0 Then
                                                                                                    ' Fallback for the reversed order within row D's
                                                                                                    ' pair.
                                                                                                    vMe = (vItem22 = vItem27)
                                                                                                    If vMe Then
                                                                                                        vKey2 = vItem20
                                                                                                        vInd3 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If vInd3 = 1 Then

                                                                                                    ' vKey2 must fail fAdvantage_prize_4Z.
                                                                                                    If Not f2.fAdvantage_prize_4Z(vKey2) Then

                                                                                                        If vBPoz2 = 0 Then

                                                                                                            ' First pass tries row C's key, then its link, each
                                                                                                            ' only when fAdvantage_prize_4Z_2 holds for it.
                                                                                                            If f2.fAdvantage_prize_4Z_2(vItem27) Then

                                                                                                                ' Unlike the n = 2 branch, the move must pass
                                                                                                                ' fCourseIsResolved_2 for both n (here 1) and 2. The
                                                                                                                ' Igrok rule is the same: "+" with no danger, or
                                                                                                                ' "0".
                                                                                                                If (f2.fCourseIsResolved_2(vItem27, n) And f2.fCourseIsResolved_2(vItem27, 2)) And ((Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(vItem27)) Or (Igrok = "0")) Then

                                                                                                                    ' Exit Do leaves the pass loop and skips the vBPoz2
                                                                                                                    ' switch, so no second pass follows an accepted
                                                                                                                    ' candidate.
                                                                                                                    vPozicIgrok = vItem27
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Do

                                                                                                                End If
                                                                                                            End If

                                                                                                            If f2.fAdvantage_prize_4Z_2(vItem17) Then

                                                                                                                ' Same two-sided fCourseIsResolved_2 and Igrok rule,
                                                                                                                ' applied to row C's link.
                                                                                                                If (f2.fCourseIsResolved_2(vItem17, n) And f2.fCourseIsResolved_2(vItem17, 2)) And ((Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(vItem17)) Or (Igrok = "0")) Then

                                                                                                                    vPozicIgrok = vItem17
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Do

                                                                                                                End If
                                                                                                            End If

                                                                                                        End If

                                                                                                        ' Second pass: row C's link is accepted without
                                                                                                        ' fAdvantage_prize_4Z_2, under the same two-sided
                                                                                                        ' fCourseIsResolved_2 and Igrok rule.
                                                                                                        If vBPoz2 = 1 Then

                                                                                                            If (f2.fCourseIsResolved_2(vItem17, n) And f2.fCourseIsResolved_2(vItem17, 2)) And ((Igrok = "+") And (Not f2.fCheck_DangerousCagesAtDagger(vItem17)) Or (Igrok = "0")) Then

                                                                                                                vPozicIgrok = vItem17
                                                                                                                vFlag3 = 1
                                                                                                                ' After Exit Do nothing else runs, so the written
                                                                                                                ' values are final for this call.
                                                                                                                Exit Do

                                                                                                            End If

                                                                                                        End If

                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                        End If

                                                                                    End If

                                                                                End If

                                                                            End If

                                                                        End If

                                                                    End If

                                                                Next

                                                            End If

                                                        End If

                                                    Next

                                                End If

                                            End If

                                        Next

                                    End If

                                End If

                            End If

                        Next

                    End If

                Next

                ' Same two-pass switch as the n = 2 branch. When both passes fail, vPozicIgrok and
                ' vFlag3 keep whatever values they already had.
                If vBPoz2 = 0 Then vBPoz2 = 1 Else Exit Do

            Loop

        End If

    End Sub

End Class
