' Searches the opponent position tables in myGlobalData for a row of vPozicProtivnik20 whose first
' value X1 starts a long chain of matching values across other tables. On success it stores X1 in
' myGlobalData.vPozicIgrok, sets the class member vFlag3 to 1 and returns at once. Each method
' nests one loop per table, and each loop keeps a row only if one of its cells equals a value
' carried down from an outer row. The cells of that row left over after the match become the
' values the next loop must match, and many of them must make fAdvantage_prize_4Z return False,
' with fCourseIsResolved_2(X1, 2) as the last gate. The tables and their vNumPozic counts must be
' filled before either method runs; when no chain is found, neither method assigns vPozicIgrok or
' Me.vFlag3.
Partial Public Class myPriv1

    ''' <summary>
    ''' Walks a chain 20 -&gt; 30 -&gt; 13 -&gt; 20 -&gt; 27 -&gt; 12 -&gt; 24 through the
    ''' vPozicProtivnik tables, anchored at X1, column 0 of an outer vPozicProtivnik20 row. Rows are
    ''' tried in table order and the method exits on the first X1 that passes every nested test, so
    ''' an earlier row of vPozicProtivnik20 takes priority over a later one.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_11_Plus_11B_24Z_Plus_11B_13Z_Plus_13Z_11_Plus_11_13()

        ' Each index walks one table; vIndexIgrok20 is a second, independent pass over
        ' vPozicProtivnik20 that runs inside the outer pass over the same table.
        Dim vIndexIgrok, vIndexIgrok13, vIndexIgrok30, vIndexIgrok20, vIndexIgrok27, vIndexIgrok12, vIndexIgrok24 As Integer
        Dim X1, X2, X3, X4, Y2, Y3, Y4 As Integer
        Dim vPoz13_1N, vPoz13_2N, vPoz13_3N, vPoz13_4N, vPoz13_NN, vPoz13_SN, vPoz14_1N, vPoz14_2N, vPoz14_3N, vPoz14_4N, vPoz14_NN As Integer
        Dim vPoz15_2N, vPoz15_4N, vPoz24_1N, vPoz24_2N, vPoz24_3N, vPoz24_4N, vPoz24_NN, vPoz24_SN As Integer
        Dim vPoz27_1N, vPoz27_2N, vPoz27_3N, vPoz27_4N, vPoz27_SN As Integer
        Dim vPoz12_1N, vPoz12_2N, vPoz12_3N, vPoz12_4N, vPoz12_NN, vPoz12_SN As Integer
        ' These selection results are not reset between iterations. Each is assigned only in a
        ' branch that sets the local flag to 1 and is read only after that flag test, so every
        ' read sees a value chosen in the current pass.
        Dim Q, R, S, Z As Integer

        ' With a count of zero the loop body is skipped, and the method returns without writing
        ' vPozicIgrok or the class flag.
        For vIndexIgrok = 0 To myGlobalData.vNumPozicProtivnik20 - 1

            ' X1 is the candidate that may finally be stored in vPozicIgrok; it is also the value
            ' that must appear in the vPozicProtivnik30 and vPozicProtivnik13 rows below.
            X1 = myGlobalData.vPozicProtivnik20(vIndexIgrok, 0)
            ' Column 1 is the partner tested in condition 0. The inner vPozicProtivnik20 pass
            ' later overwrites this variable, which does not affect this row because condition 0
            ' has already used it.
            vPoz14_2N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 1)
            vPoz14_4N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 3)
            vPoz15_2N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 4)
            vPoz15_4N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 5)


            'Condition 0

            If myGlobalData.f2.fPosRoundPos(X1, vPoz14_2N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz14_2N) Then

                ' Reached only when fPosRoundPos(X1, column 1) is True and
                ' fAdvantage_prize_4Z(column 1) is False. Both calls run because And does not
                ' short-circuit.
                For vIndexIgrok30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1

                    X2 = myGlobalData.vPozicProtivnik30(vIndexIgrok30, 0)

                    ' X1 must also appear as column 0 of a vPozicProtivnik30 row. If it appears in
                    ' several rows, the whole inner search repeats once per matching row.
                    If X2 = X1 Then

                        'Condition 1

                        For vIndexIgrok13 = 0 To myGlobalData.vNumPozicProtivnik13 - 1

                            ' X2 is reused as the probe value in every nested loop. Each iteration
                            ' reloads it before comparing, so an inner loop overwriting it does
                            ' not change a comparison the outer loop still has to make.
                            X2 = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 0)
                            vPoz13_2N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 3)
                            vPoz13_3N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 4)
                            vPoz13_4N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 5)

                            ' A vPozicProtivnik13 row qualifies when X1 is in column 0, 3, 4 or 5;
                            ' these four cells are treated as one group. OrElse stops at the first
                            ' equal cell.
                            If X1 = X2 OrElse X1 = vPoz13_2N OrElse X1 = vPoz13_3N OrElse X1 = vPoz13_4N Then

                                ' Reloads the same four group cells, together with columns 8 and 9
                                ' of the row.
                                vPoz13_1N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 0)
                                vPoz13_2N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 3)
                                vPoz13_3N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 4)
                                vPoz13_4N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 5)

                                vPoz13_NN = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 8)
                                vPoz13_SN = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 9)

                                '14_15_13-----------------------
                                'Condition 3

                                If True Then
                                    ' Local flag for first-match-wins selection. It shadows the
                                    ' class member of the same name, which is why the success path
                                    ' has to write Me.vFlag3.
                                    Dim vFlag3 As Integer = 0

                                    'Condition 4

                                    If vFlag3 = 0 AndAlso X1 = X2 Then
                                        ' Y2, Y3 and Y4 become the three group cells other than
                                        ' the one equal to X1. For example, with cells 5, 7, 9, 11
                                        ' in columns 0, 3, 4, 5 and X1 = 9, the first two tests
                                        ' fail and the third sets Y2 = 5, Y3 = 7, Y4 = 11. If X1
                                        ' equals two cells, the earlier test wins because the flag
                                        ' blocks the later ones.
                                        Y2 = vPoz13_2N
                                        Y3 = vPoz13_3N
                                        Y4 = vPoz13_4N
                                        vFlag3 = 1
                                    End If

                                    If vFlag3 = 0 AndAlso X1 = vPoz13_2N Then
                                        Y2 = X2
                                        Y3 = vPoz13_3N
                                        Y4 = vPoz13_4N
                                        vFlag3 = 1
                                    End If

                                    If vFlag3 = 0 AndAlso X1 = vPoz13_3N Then
                                        Y2 = X2
                                        Y3 = vPoz13_2N
                                        Y4 = vPoz13_4N
                                        vFlag3 = 1
                                    End If

                                    If vFlag3 = 0 AndAlso X1 = vPoz13_4N Then
                                        Y2 = X2
                                        Y3 = vPoz13_2N
                                        Y4 = vPoz13_3N
                                        vFlag3 = 1
                                    End If

                                    ' The enclosing OrElse test guarantees that one of the four
                                    ' branches fired, so this test is True whenever it is reached.
                                    If vFlag3 = 1 Then

                                        If True Then

                                            ' Second pass over vPozicProtivnik20, looking for rows
                                            ' that start at Y2, Y3 or Y4, that is, at one of X1's
                                            ' group partners.
                                            For vIndexIgrok20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                                                X2 = myGlobalData.vPozicProtivnik20(vIndexIgrok20, 0)

                                                If X2 = Y2 OrElse X2 = Y3 OrElse X2 = Y4 Then

                                                    ' Only columns 0 and 1 of this row feed the next
                                                    ' test; the remaining cells are read into their own
                                                    ' variables.
                                                    vPoz14_1N = myGlobalData.vPozicProtivnik20(vIndexIgrok20, 0)
                                                    vPoz14_2N = myGlobalData.vPozicProtivnik20(vIndexIgrok20, 1)
                                                    vPoz14_3N = myGlobalData.vPozicProtivnik20(vIndexIgrok20, 3)
                                                    vPoz14_4N = myGlobalData.vPozicProtivnik20(vIndexIgrok20, 4)
                                                    vPoz14_NN = myGlobalData.vPozicProtivnik20(vIndexIgrok20, 5)

                                                    ' The partner row must pass the same test as X1's
                                                    ' row did in condition 0: fPosRoundPos on its
                                                    ' columns 0 and 1 must be True, and
                                                    ' fAdvantage_prize_4Z on column 1 must be False.
                                                    If myGlobalData.f2.fPosRoundPos(vPoz14_1N, vPoz14_2N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz14_2N) Then

                                                        '15_27_13-----------------------
                                                        'Condition 5

                                                        vFlag3 = 0

                                                        'Condition 6

                                                        If vFlag3 = 0 AndAlso X2 = Y2 Then
                                                            ' X3 and X4 are the two Y values left after removing
                                                            ' the partner X2. Continuing the example Y2 = 5, Y3
                                                            ' = 7, Y4 = 11 with X2 = 7 gives X3 = 5 and X4 = 11.
                                                            ' The flag was reset first so the earlier selection
                                                            ' cannot block this one.
                                                            X3 = Y3
                                                            X4 = Y4
                                                            vFlag3 = 1
                                                        End If

                                                        If vFlag3 = 0 AndAlso X2 = Y3 Then
                                                            X3 = Y2
                                                            X4 = Y4
                                                            vFlag3 = 1
                                                        End If

                                                        If vFlag3 = 0 AndAlso X2 = Y4 Then
                                                            X3 = Y2
                                                            X4 = Y3
                                                            vFlag3 = 1
                                                        End If

                                                        ' X2 was accepted only if it equals one of Y2, Y3 or
                                                        ' Y4, so one branch above has fired and this test
                                                        ' holds.
                                                        If vFlag3 = 1 Then

                                                            If True Then

                                                                ' Looks for vPozicProtivnik27 rows that start at X3
                                                                ' or X4, tying the chain to the last remaining
                                                                ' members of the 13 group.
                                                                For vIndexIgrok27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

                                                                    X2 = myGlobalData.vPozicProtivnik27(vIndexIgrok27, 0)

                                                                    If X2 = X3 OrElse X2 = X4 Then

                                                                        ' Columns 1 and 2 form the pair matched against
                                                                        ' vPozicProtivnik12 rows. Columns 3 and 4 form the
                                                                        ' pair compared with vPozicProtivnik24 rows in the
                                                                        ' last stage.
                                                                        vPoz27_1N = myGlobalData.vPozicProtivnik27(vIndexIgrok27, 0)
                                                                        vPoz27_2N = myGlobalData.vPozicProtivnik27(vIndexIgrok27, 1)
                                                                        vPoz27_3N = myGlobalData.vPozicProtivnik27(vIndexIgrok27, 2)
                                                                        vPoz27_4N = myGlobalData.vPozicProtivnik27(vIndexIgrok27, 3)
                                                                        vPoz27_SN = myGlobalData.vPozicProtivnik27(vIndexIgrok27, 4)

                                                                        If True Then

                                                                            vFlag3 = 0

                                                                            If vFlag3 = 0 AndAlso X2 = X3 Then
                                                                                ' Z is whichever of X3 and X4 this 27 row did not
                                                                                ' start at. With X3 = 5, X4 = 11 and a row starting
                                                                                ' at 11, Z = 5. The next test requires
                                                                                ' fAdvantage_prize_4Z(Z) to be False before any 12
                                                                                ' rows are examined.
                                                                                Z = X4
                                                                                vFlag3 = 1
                                                                            End If

                                                                            If vFlag3 = 0 AndAlso X2 = X4 Then
                                                                                Z = X3
                                                                                vFlag3 = 1
                                                                            End If

                                                                            ' The enclosing X3 or X4 test guarantees that one
                                                                            ' branch fired, so this holds whenever it is
                                                                            ' reached.
                                                                            If vFlag3 = 1 Then

                                                                                '15_24_13-----------------------
                                                                                'Condition 7

                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(Z) Then

                                                                                    ' Scans vPozicProtivnik12 for rows that start at
                                                                                    ' column 1 or column 2 of the current 27 row.
                                                                                    For vIndexIgrok12 = 0 To myGlobalData.vNumPozicProtivnik12 - 1

                                                                                        X2 = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 0)

                                                                                        If X2 = vPoz27_2N OrElse X2 = vPoz27_3N Then

                                                                                            ' Columns 1, 2 and 3 form the group whose members
                                                                                            ' are matched against vPozicProtivnik24 rows below.
                                                                                            ' Columns 4 and 5 are the cells tested next.
                                                                                            vPoz12_1N = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 0)
                                                                                            vPoz12_2N = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 1)
                                                                                            vPoz12_3N = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 2)
                                                                                            vPoz12_4N = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 3)

                                                                                            vPoz12_NN = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 4)
                                                                                            vPoz12_SN = myGlobalData.vPozicProtivnik12(vIndexIgrok12, 5)

                                                                                            ' Both column 4 and column 5 of the 12 row must make
                                                                                            ' fAdvantage_prize_4Z return False. Both calls are
                                                                                            ' made because And does not short-circuit.
                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz12_NN) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz12_SN) Then

                                                                                                '15_24_13-----------------------
                                                                                                'Condition 9

                                                                                                vFlag3 = 0

                                                                                                'Condition 10

                                                                                                If vFlag3 = 0 AndAlso X2 = vPoz27_2N Then
                                                                                                    ' Q is the other one of the 27 row's columns 1 and
                                                                                                    ' 2. For example, if columns 1 and 2 hold 20 and 33
                                                                                                    ' and the 12 row starts at 33, then Q = 20. Q must
                                                                                                    ' then make fAdvantage_prize_4Z return False.
                                                                                                    Q = vPoz27_3N
                                                                                                    vFlag3 = 1
                                                                                                End If

                                                                                                If vFlag3 = 0 AndAlso X2 = vPoz27_3N Then
                                                                                                    Q = vPoz27_2N
                                                                                                    vFlag3 = 1
                                                                                                End If

                                                                                                ' The 12 row was accepted only if it starts at one
                                                                                                ' of the two cells, so this test holds whenever it
                                                                                                ' is reached.
                                                                                                If vFlag3 = 1 Then

                                                                                                    '15_13_13
                                                                                                    'Condition 11

                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(Q) Then

                                                                                                        ' Looks for vPozicProtivnik24 rows that start at
                                                                                                        ' column 1, 2 or 3 of the 12 row.
                                                                                                        For vIndexIgrok24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                                                                            X2 = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 0)

                                                                                                            If X2 = vPoz12_2N OrElse X2 = vPoz12_3N OrElse X2 = vPoz12_4N Then

                                                                                                                ' Cells are read out of column order: column 1 goes
                                                                                                                ' to vPoz24_1N, columns 4 and 5 go to vPoz24_2N and
                                                                                                                ' vPoz24_3N, and columns 2 and 3 go to vPoz24_4N and
                                                                                                                ' vPoz24_SN.
                                                                                                                vPoz24_1N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 1)
                                                                                                                vPoz24_2N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 4)
                                                                                                                vPoz24_3N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 5)
                                                                                                                vPoz24_4N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 2)
                                                                                                                vPoz24_SN = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 3)
                                                                                                                vPoz24_NN = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 0)

                                                                                                                ' A 24 row is passed over when its columns 2 and 3
                                                                                                                ' hold the same two values as the 27 row's columns 3
                                                                                                                ' and 4, in either order. For example, the pair (8,
                                                                                                                ' 14) equals both (8, 14) and (14, 8).
                                                                                                                If (vPoz24_4N = vPoz27_4N And vPoz24_SN = vPoz27_SN) Or (vPoz24_4N = vPoz27_SN And vPoz24_SN = vPoz27_4N) Then

                                                                                                                    'NOTHING TO DO

                                                                                                                Else

                                                                                                                    ' The 24 row's columns 1, 4 and 5 must all make
                                                                                                                    ' fAdvantage_prize_4Z return False. All three calls
                                                                                                                    ' run even after one returns True, because And does
                                                                                                                    ' not short-circuit.
                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_1N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_2N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_3N) Then


                                                                                                                        ' Resets the flag so the selection below depends on
                                                                                                                        ' this 24 row alone.
                                                                                                                        vFlag3 = 0

                                                                                                                        'Condition 12

                                                                                                                        If vFlag3 = 0 AndAlso X2 = vPoz12_2N Then
                                                                                                                            ' R and S are the two members of the 12 row's group
                                                                                                                            ' other than the one this 24 row starts at. With
                                                                                                                            ' columns 1, 2, 3 = 4, 6, 10 and X2 = 6, the second
                                                                                                                            ' branch sets R = 4 and S = 10.
                                                                                                                            R = vPoz12_3N
                                                                                                                            S = vPoz12_4N
                                                                                                                            vFlag3 = 1
                                                                                                                        End If

                                                                                                                        If vFlag3 = 0 AndAlso X2 = vPoz12_3N Then
                                                                                                                            R = vPoz12_2N
                                                                                                                            S = vPoz12_4N
                                                                                                                            vFlag3 = 1
                                                                                                                        End If

                                                                                                                        If vFlag3 = 0 AndAlso X2 = vPoz12_4N Then
                                                                                                                            R = vPoz12_2N
                                                                                                                            S = vPoz12_3N
                                                                                                                            vFlag3 = 1
                                                                                                                        End If

                                                                                                                        ' X2 was accepted only if it equals one of the three
                                                                                                                        ' group cells, so a branch above has set R and S.
                                                                                                                        If vFlag3 = 1 Then

                                                                                                                            ' R and S must both make fAdvantage_prize_4Z return
                                                                                                                            ' False; a failure moves the search on to the next
                                                                                                                            ' 24 row.
                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(R) And Not myGlobalData.f2.fAdvantage_prize_4Z(S) Then

                                                                                                                                ' Last gate: fCourseIsResolved_2 receives X1 with
                                                                                                                                ' the fixed second argument 2. A False result lets
                                                                                                                                ' the search continue with the next 24 row and then
                                                                                                                                ' the outer loops.
                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(X1, 2) Then

                                                                                                                                    ' Success is reported only through
                                                                                                                                    ' myGlobalData.vPozicIgrok and the class member
                                                                                                                                    ' vFlag3, because the Sub returns no value.
                                                                                                                                    myGlobalData.vPozicIgrok = X1
                                                                                                                                    ' Me is required here; the bare name would refer to
                                                                                                                                    ' the local flag declared inside the 13-row loop.
                                                                                                                                    Me.vFlag3 = 1
                                                                                                                                    ' Stops at the first accepted chain, so the
                                                                                                                                    ' remaining rows of the tables are not examined.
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


                                End If


                            End If

                        Next

                    End If

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Walks a chain 20 -&gt; 30 -&gt; 13 -&gt; 15 -&gt; 15 -&gt; 24 -&gt; 24 -&gt; 24 and then
    ''' back to the first 15 row. It is anchored on column 1 of a vPozicProtivnik20 row, although X1
    ''' from column 0 is still the value stored on success. Condition 0 accepts every row of
    ''' vPozicProtivnik20 without a test, unlike the method above.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_11B_12_Plus_11B_22_Plus_11B_13_Plus_13_23_Plus_22_23_33()

        ' Three independent passes over vPozicProtivnik24 (vIndexIgrok24, vIndexIgrok24V,
        ' vIndexIgrok24W) link three rows in a chain, each starting at the value in column 1 of
        ' the previous row.
        Dim vIndexIgrok, vIndexIgrok13, vIndexIgrok30, vIndexIgrok15, vIndexIgrok15V, vIndexIgrok24, vIndexIgrok24V, vIndexIgrok24W As Integer
        Dim X1, X2, X3, X4, Y2, Y3, Y4 As Integer
        Dim vPoz13_1N, vPoz13_2N, vPoz13_3N, vPoz13_4N, vPoz13_NN, vPoz13_SN, vPoz14_2N, vPoz14_4N As Integer
        Dim vPoz15_1N, vPoz15_2N, vPoz15_3N, vPoz15_4N, vPoz15_NN, vPoz15_SN, vPoz15_V1N, vPoz15_V2N, vPoz15_V3N, vPoz15_V4N, vPoz15_VNN, vPoz15_VSN As Integer
        Dim vPoz24_1N, vPoz24_2N, vPoz24_3N, vPoz24_4N, vPoz24_NN, vPoz24_SN, vPoz24_V1N, vPoz24_V2N, vPoz24_V3N, vPoz24_V4N, vPoz24_VNN, vPoz24_VSN As Integer
        Dim vPoz24_W1N, vPoz24_W2N, vPoz24_W3N, vPoz24_W4N, vPoz24_WNN, vPoz24_WSN As Integer
        ' As in the method above, none of these is reset between iterations. Each is read only
        ' after the flag test of the branch that assigns it, so a read sees a value from the
        ' current pass.
        Dim Q, R, S, T, Z, aa As Integer

        ' With a count of zero the loop body is skipped, and the method returns without writing
        ' vPozicIgrok or the class flag.
        For vIndexIgrok = 0 To myGlobalData.vNumPozicProtivnik20 - 1

            X1 = myGlobalData.vPozicProtivnik20(vIndexIgrok, 0)
            ' vPoz14_2N, column 1, is the anchor matched against vPozicProtivnik13 and
            ' vPozicProtivnik15 below. X1 is used only for the 30 lookup and as the final answer.
            vPoz14_2N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 1)
            vPoz14_4N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 3)
            ' Both values are replaced by the first matching vPozicProtivnik15 row before they are
            ' read. The closing comparison with T therefore uses that 15 row's columns 1 and 2,
            ' not these cells.
            vPoz15_2N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 4)
            vPoz15_4N = myGlobalData.vPozicProtivnik20(vIndexIgrok, 5)


            'Condition 0

            If True Then

                For vIndexIgrok30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1

                    ' Every vPozicProtivnik20 row reaches this point. X1 must still appear as
                    ' column 0 of some vPozicProtivnik30 row, and each matching 30 row repeats the
                    ' inner search.
                    X2 = myGlobalData.vPozicProtivnik30(vIndexIgrok30, 0)

                    If X2 = X1 Then

                        'Condition 1

                        For vIndexIgrok13 = 0 To myGlobalData.vNumPozicProtivnik13 - 1

                            ' X2 is reloaded at the top of each nested loop before it is compared,
                            ' so an inner loop overwriting it does not alter a comparison an outer
                            ' loop still needs.
                            X2 = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 0)
                            vPoz13_2N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 3)
                            vPoz13_3N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 4)
                            vPoz13_4N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 5)

                            ' A 13 row qualifies when the anchor vPoz14_2N is in column 0, 3, 4 or
                            ' 5, the same four-cell group the method above uses.
                            If vPoz14_2N = X2 OrElse vPoz14_2N = vPoz13_2N OrElse vPoz14_2N = vPoz13_3N OrElse vPoz14_2N = vPoz13_4N Then

                                vPoz13_1N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 0)
                                vPoz13_2N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 3)
                                vPoz13_3N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 4)
                                vPoz13_4N = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 5)

                                vPoz13_NN = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 8)
                                vPoz13_SN = myGlobalData.vPozicProtivnik13(vIndexIgrok13, 9)

                                '14_15_13--A239--
                                'Condition 2

                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz13_NN) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz13_SN) Then

                                    ' Reached only when columns 8 and 9 of the 13 row both make
                                    ' fAdvantage_prize_4Z return False. This local flag shadows
                                    ' the class member, so the success path writes Me.vFlag3.
                                    Dim vFlag3 As Integer = 0

                                    'Condition 3

                                    If vFlag3 = 0 AndAlso vPoz14_2N = vPoz13_1N Then
                                        ' Y2, Y3 and Y4 are the group cells other than the anchor.
                                        ' With cells 5, 7, 9, 11 and anchor 5, this first branch
                                        ' gives Y2 = 7, Y3 = 9, Y4 = 11. The enclosing OrElse test
                                        ' ensures that one branch fires.
                                        Y2 = vPoz13_2N
                                        Y3 = vPoz13_3N
                                        Y4 = vPoz13_4N
                                        vFlag3 = 1
                                    End If

                                    If vFlag3 = 0 AndAlso vPoz14_2N = vPoz13_2N Then
                                        Y2 = vPoz13_1N
                                        Y3 = vPoz13_3N
                                        Y4 = vPoz13_4N
                                        vFlag3 = 1
                                    End If

                                    If vFlag3 = 0 AndAlso vPoz14_2N = vPoz13_3N Then
                                        Y2 = vPoz13_1N
                                        Y3 = vPoz13_2N
                                        Y4 = vPoz13_4N
                                        vFlag3 = 1
                                    End If

                                    If vFlag3 = 0 AndAlso vPoz14_2N = vPoz13_4N Then
                                        Y2 = vPoz13_1N
                                        Y3 = vPoz13_2N
                                        Y4 = vPoz13_3N
                                        vFlag3 = 1
                                    End If

                                    ' True whenever reached, because the 13 row was accepted only
                                    ' with the anchor in its group.
                                    If vFlag3 = 1 Then

                                        If True Then

                                            ' Finds vPozicProtivnik15 rows that start at the
                                            ' anchor itself. Columns 6 and 7 of such a row must
                                            ' both make fAdvantage_prize_4Z return False, and
                                            ' columns 1 and 2 are kept for the closing test
                                            ' against T.
                                            For vIndexIgrok15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                X2 = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 0)

                                                If X2 = vPoz14_2N Then
                                                    ' Overwrites the vPoz15_2N and vPoz15_4N values read
                                                    ' from the 20 row. Column 3 goes to vPoz15_SN,
                                                    ' column 6 to vPoz15_4N and column 7 to vPoz15_NN.
                                                    vPoz15_1N = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 0)
                                                    vPoz15_2N = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 1)
                                                    vPoz15_3N = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 2)
                                                    vPoz15_4N = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 6)
                                                    vPoz15_NN = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 7)
                                                    vPoz15_SN = myGlobalData.vPozicProtivnik15(vIndexIgrok15, 3)

                                                    'Condition 4

                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz15_4N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz15_NN) Then

                                                        ' Reached only after the first 15 row passes its
                                                        ' column 6 and 7 test. A second pass over
                                                        ' vPozicProtivnik15 then looks for rows that start
                                                        ' at Y2, Y3 or Y4.
                                                        For vIndexIgrok15V = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                            X2 = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 0)

                                                            If X2 = Y2 OrElse X2 = Y3 OrElse X2 = Y4 Then

                                                                ' Columns 1 and 2 of this second 15 row are the pair
                                                                ' later compared with column 1 of the second 24 row.
                                                                vPoz15_V1N = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 0)
                                                                vPoz15_V2N = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 1)
                                                                vPoz15_V3N = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 2)
                                                                vPoz15_V4N = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 6)
                                                                vPoz15_VNN = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 7)
                                                                vPoz15_VSN = myGlobalData.vPozicProtivnik15(vIndexIgrok15V, 3)

                                                                ' This row must pass the same column 6 and 7 test as
                                                                ' the first 15 row.
                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz15_V4N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz15_VNN) Then

                                                                    '15_27_13--A672A1366--
                                                                    'Condition 5

                                                                    vFlag3 = 0

                                                                    'Condition 6

                                                                    If vFlag3 = 0 AndAlso X2 = Y2 Then
                                                                        ' X3 and X4 are the two Y values other than the one
                                                                        ' this 15 row starts at. With Y2, Y3, Y4 = 7, 9, 11
                                                                        ' and X2 = 9, the second branch gives X3 = 7 and X4
                                                                        ' = 11.
                                                                        X3 = Y3
                                                                        X4 = Y4
                                                                        vFlag3 = 1
                                                                    End If

                                                                    If vFlag3 = 0 AndAlso X2 = Y3 Then
                                                                        X3 = Y2
                                                                        X4 = Y4
                                                                        vFlag3 = 1
                                                                    End If

                                                                    If vFlag3 = 0 AndAlso X2 = Y4 Then
                                                                        X3 = Y2
                                                                        X4 = Y3
                                                                        vFlag3 = 1
                                                                    End If

                                                                    ' The second 15 row was accepted only if it starts
                                                                    ' at one of the Y values, so this holds whenever it
                                                                    ' is reached.
                                                                    If vFlag3 = 1 Then

                                                                        If True Then

                                                                            ' First 24 row: it must start at X3 or X4.
                                                                            For vIndexIgrok24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                                                X2 = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 0)

                                                                                If X2 = X3 OrElse X2 = X4 Then

                                                                                    ' Same column mapping as the other 24 reads: column
                                                                                    ' 1 goes to vPoz24_1N, columns 4 and 5 to vPoz24_2N
                                                                                    ' and vPoz24_3N, columns 2 and 3 to vPoz24_4N and
                                                                                    ' vPoz24_SN, and column 0 to vPoz24_NN.
                                                                                    vPoz24_1N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 1)
                                                                                    vPoz24_2N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 4)
                                                                                    vPoz24_3N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 5)
                                                                                    vPoz24_4N = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 2)
                                                                                    vPoz24_SN = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 3)
                                                                                    vPoz24_NN = myGlobalData.vPozicProtivnik24(vIndexIgrok24, 0)

                                                                                    'Condition 7

                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_2N) And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_3N) Then

                                                                                        ' Reached only when columns 4 and 5 of the first 24
                                                                                        ' row both make fAdvantage_prize_4Z return False.
                                                                                        vFlag3 = 0

                                                                                        If vFlag3 = 0 AndAlso X2 = X3 Then
                                                                                            ' Z is the one of X3 and X4 that this 24 row did not
                                                                                            ' start at. With X3 = 7, X4 = 11 and a row starting
                                                                                            ' at 7, Z = 11. Z must make fAdvantage_prize_4Z
                                                                                            ' return False before the second 24 pass.
                                                                                            Z = X4
                                                                                            vFlag3 = 1
                                                                                        End If

                                                                                        If vFlag3 = 0 AndAlso X2 = X4 Then
                                                                                            Z = X3
                                                                                            vFlag3 = 1
                                                                                        End If

                                                                                        If vFlag3 = 1 Then

                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(Z) Then

                                                                                                ' Second 24 row: it must start at the first 24 row's
                                                                                                ' column 1.
                                                                                                For vIndexIgrok24V = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                                                                    X2 = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 0)

                                                                                                    If X2 = vPoz24_1N Then

                                                                                                        vPoz24_V1N = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 1)
                                                                                                        vPoz24_V2N = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 4)
                                                                                                        vPoz24_V3N = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 5)
                                                                                                        vPoz24_V4N = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 2)
                                                                                                        vPoz24_VSN = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 3)
                                                                                                        vPoz24_VNN = myGlobalData.vPozicProtivnik24(vIndexIgrok24V, 0)

                                                                                                        ' The second row is passed over when its columns 4
                                                                                                        ' and 5 are the same pair as the first row's, in
                                                                                                        ' either order, so the chain must move on to a
                                                                                                        ' different pair.
                                                                                                        If (vPoz24_V2N = vPoz24_2N And vPoz24_V3N = vPoz24_3N) Or (vPoz24_V2N = vPoz24_3N And vPoz24_V3N = vPoz24_2N) Then

                                                                                                            'NOTHING TO DO

                                                                                                        Else

                                                                                                            ' The second row is kept only when its columns 2 and
                                                                                                            ' 3 equal the first row's columns 2 and 3 as an
                                                                                                            ' unordered pair. For example, (8, 14) is accepted
                                                                                                            ' against (14, 8).
                                                                                                            If (vPoz24_V4N = vPoz24_4N And vPoz24_VSN = vPoz24_SN) Or (vPoz24_V4N = vPoz24_SN And vPoz24_VSN = vPoz24_4N) Then

                                                                                                                ' Third 24 row: it must start at the second 24 row's
                                                                                                                ' column 1.
                                                                                                                For vIndexIgrok24W = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                                                                                                                    X2 = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 0)

                                                                                                                    If X2 = vPoz24_V1N Then

                                                                                                                        vPoz24_W1N = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 1)
                                                                                                                        vPoz24_W2N = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 4)
                                                                                                                        vPoz24_W3N = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 5)
                                                                                                                        vPoz24_W4N = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 2)
                                                                                                                        vPoz24_WSN = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 3)
                                                                                                                        vPoz24_WNN = myGlobalData.vPozicProtivnik24(vIndexIgrok24W, 0)

                                                                                                                        ' The third row is passed over when its columns 4
                                                                                                                        ' and 5 repeat the pair of the first or the second
                                                                                                                        ' row, in either order.
                                                                                                                        If (vPoz24_W2N = vPoz24_2N And vPoz24_W3N = vPoz24_3N) Or (vPoz24_W2N = vPoz24_3N And vPoz24_W3N = vPoz24_2N) Or (vPoz24_W2N = vPoz24_V2N And vPoz24_W3N = vPoz24_V3N) Or (vPoz24_W2N = vPoz24_V3N And vPoz24_W3N = vPoz24_V2N) Then

                                                                                                                            'NOTHING TO DO

                                                                                                                        Else

                                                                                                                            ' The third row is accepted when its columns 2 and 3
                                                                                                                            ' match the pair of the first or the second row in
                                                                                                                            ' either order. And binds tighter than Or, so the
                                                                                                                            ' fAdvantage_prize_4Z test on the third row's column
                                                                                                                            ' 1 applies only to the last alternative, the second
                                                                                                                            ' row's pair reversed. Every group is evaluated
                                                                                                                            ' because Or does not short-circuit.
                                                                                                                            If (vPoz24_W4N = vPoz24_4N And vPoz24_WSN = vPoz24_SN) Or (vPoz24_W4N = vPoz24_SN And vPoz24_WSN = vPoz24_4N) Or (vPoz24_W4N = vPoz24_V4N And vPoz24_WSN = vPoz24_VSN) Or (vPoz24_W4N = vPoz24_VSN And vPoz24_WSN = vPoz24_V4N And Not myGlobalData.f2.fAdvantage_prize_4Z(vPoz24_W1N)) Then

                                                                                                                                ' Resets the flag so the next selection depends only
                                                                                                                                ' on the current three 24 rows and the second 15
                                                                                                                                ' row.
                                                                                                                                vFlag3 = 0

                                                                                                                                'Condition 10

                                                                                                                                If vFlag3 = 0 AndAlso vPoz24_V1N = vPoz15_V2N Then
                                                                                                                                    ' Column 1 of the second 24 row must equal column 1
                                                                                                                                    ' or column 2 of the second 15 row. Q becomes the
                                                                                                                                    ' other cell and R the matched one. If neither cell
                                                                                                                                    ' matches, the flag stays 0 and this third row is
                                                                                                                                    ' dropped.
                                                                                                                                    Q = vPoz15_V3N
                                                                                                                                    R = vPoz15_V2N
                                                                                                                                    vFlag3 = 1
                                                                                                                                End If

                                                                                                                                If vFlag3 = 0 AndAlso vPoz24_V1N = vPoz15_V3N Then
                                                                                                                                    Q = vPoz15_V2N
                                                                                                                                    R = vPoz15_V3N
                                                                                                                                    vFlag3 = 1
                                                                                                                                End If

                                                                                                                                ' Unlike the selections above, this one is not
                                                                                                                                ' guaranteed by an enclosing test, so the flag can
                                                                                                                                ' still be 0 here.
                                                                                                                                If vFlag3 = 1 Then

                                                                                                                                    '15_13_13
                                                                                                                                    'Condition 11

                                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(Q) Then

                                                                                                                                        ' Reached only when Q makes fAdvantage_prize_4Z
                                                                                                                                        ' return False.
                                                                                                                                        vFlag3 = 0

                                                                                                                                        'Condition 12

                                                                                                                                        If vFlag3 = 0 AndAlso vPoz24_V2N = vPoz24_NN Then
                                                                                                                                            ' S is the cell of the second row's columns 4 and 5
                                                                                                                                            ' that is not equal to the first row's column 0.
                                                                                                                                            ' With columns 4 and 5 = 12 and 3 and the first
                                                                                                                                            ' row's column 0 = 3, the second branch gives S =
                                                                                                                                            ' 12. If neither cell equals column 0, the chain
                                                                                                                                            ' stops here.
                                                                                                                                            S = vPoz24_V3N
                                                                                                                                            vFlag3 = 1
                                                                                                                                        End If

                                                                                                                                        If vFlag3 = 0 AndAlso vPoz24_V3N = vPoz24_NN Then
                                                                                                                                            S = vPoz24_V2N
                                                                                                                                            vFlag3 = 1
                                                                                                                                        End If

                                                                                                                                        If vFlag3 = 1 Then

                                                                                                                                            ' S must make fAdvantage_prize_4Z return False.
                                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(S) Then

                                                                                                                                                ' Resets the flag for the check that S is the start
                                                                                                                                                ' of the third row's link.
                                                                                                                                                vFlag3 = 0

                                                                                                                                                'Condition 13

                                                                                                                                                If vFlag3 = 0 AndAlso S = vPoz24_W1N Then
                                                                                                                                                    ' S must equal column 1 of the third 24 row, which
                                                                                                                                                    ' links the second row's pair to the third row.
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                End If

                                                                                                                                                If vFlag3 = 1 Then

                                                                                                                                                    If True Then

                                                                                                                                                        ' Resets the flag before choosing T from the third
                                                                                                                                                        ' row's pair.
                                                                                                                                                        vFlag3 = 0

                                                                                                                                                        'Condition 14

                                                                                                                                                        If vFlag3 = 0 AndAlso vPoz24_W2N = vPoz24_VNN Then
                                                                                                                                                            ' T is the cell of the third row's columns 4 and 5
                                                                                                                                                            ' that is not equal to the second row's column 0.
                                                                                                                                                            ' Column 4 is tested first, so if both cells equal
                                                                                                                                                            ' it, T comes from column 5.
                                                                                                                                                            T = vPoz24_W3N
                                                                                                                                                            vFlag3 = 1
                                                                                                                                                        End If

                                                                                                                                                        If vFlag3 = 0 AndAlso vPoz24_W3N = vPoz24_VNN Then
                                                                                                                                                            T = vPoz24_W2N
                                                                                                                                                            vFlag3 = 1
                                                                                                                                                        End If

                                                                                                                                                        If vFlag3 = 1 Then

                                                                                                                                                            If True Then

                                                                                                                                                                ' Resets the flag before the closing test against
                                                                                                                                                                ' the first 15 row.
                                                                                                                                                                vFlag3 = 0

                                                                                                                                                                'Condition 15

                                                                                                                                                                If vFlag3 = 0 AndAlso T = vPoz15_2N Then
                                                                                                                                                                    ' T must equal column 1 or column 2 of the first 15
                                                                                                                                                                    ' row, the one that starts at the anchor. aa becomes
                                                                                                                                                                    ' the other cell. For example, columns 1 and 2 = 18
                                                                                                                                                                    ' and 26 with T = 26 give aa = 18.
                                                                                                                                                                    aa = vPoz15_3N
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                End If

                                                                                                                                                                If vFlag3 = 0 AndAlso T = vPoz15_3N Then
                                                                                                                                                                    aa = vPoz15_2N
                                                                                                                                                                    vFlag3 = 1
                                                                                                                                                                End If

                                                                                                                                                                If vFlag3 = 1 Then

                                                                                                                                                                    ' aa must make fAdvantage_prize_4Z return False
                                                                                                                                                                    ' before the final gate is tried.
                                                                                                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(aa) Then

                                                                                                                                                                        ' Last gate: fCourseIsResolved_2 receives X1 with
                                                                                                                                                                        ' the fixed second argument 2. A False result lets
                                                                                                                                                                        ' the innermost loop continue with the next third 24
                                                                                                                                                                        ' row.
                                                                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(X1, 2) Then

                                                                                                                                                                            ' The answer is X1 from the outer 20 row, even
                                                                                                                                                                            ' though the chain was anchored on that row's column
                                                                                                                                                                            ' 1.
                                                                                                                                                                            myGlobalData.vPozicIgrok = X1
                                                                                                                                                                            ' Me is required here; the bare name would refer to
                                                                                                                                                                            ' the local flag declared inside the 13-row loop.
                                                                                                                                                                            Me.vFlag3 = 1
                                                                                                                                                                            ' Stops at the first accepted chain, so earlier rows
                                                                                                                                                                            ' of vPozicProtivnik20 take priority over later
                                                                                                                                                                            ' ones.
                                                                                                                                                                            Exit Sub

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

                                                                                                                            End If

                                                                                                                        End If

                                                                                                                    End If

                                                                                                                Next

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

                                                                End If

                                                            End If


                                                        Next

                                                    End If

                                                End If

                                            Next

                                        End If

                                    End If

                                End If


                            End If

                        Next

                    End If

                Next

            End If

        Next

    End Sub

End Class
