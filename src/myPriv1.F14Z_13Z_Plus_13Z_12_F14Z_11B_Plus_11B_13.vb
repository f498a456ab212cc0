' Searches shared position tables for chains of matching rows. For each chain that passes its
' filters, it hands a selected value to fMass3_Mass26 with a fixed argument list. Each method runs
' two passes of the same shape. The first pass reads the vPozicIgrok tables, filters with
' f2.fAdvantage_loss and puts 2 in the fourth argument. The second pass reads the vPozicProtivnik
' tables, filters with f2.fAdvantage_prize_4Z, adds a f2.fCourseIsResolved_2(x, 2) test and puts 1
' in the fourth argument. The tables, their vNum counts, n and Igrok are class state read here,
' and each count must stay within the first dimension of its array.
Partial Public Class myPriv1

    ''' <summary>
    ''' Follows a chain of four lookups in each pass. A row of the *20 table gives key M1. Each *27
    ''' row keyed by M1 gives the pair (N2, N3) and the pair (N4, N5). Each *15 row keyed by N2 or
    ''' N3 gives the pair (P2, P3) and a value P6. Each *27 row keyed by P2 or P3 gives the
    ''' candidates Q2 and Q3 plus a pair (Q4, Q5). Every level is a full scan with no early exit, so
    ''' work grows with the product of the table sizes. The same candidate can be emitted many times
    ''' through different chains.
    ''' </summary>
    Private Sub fF14Z_13Z_Plus_13Z_12_Plus_12_23Z()

        Dim I As Integer
        Dim J As Integer
        Dim K As Integer

        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer

        Dim M1 As Integer
        Dim M2 As Integer
        Dim M3 As Integer
        Dim M4 As Integer
        Dim M5 As Integer

        Dim N1 As Integer
        Dim N2 As Integer
        Dim N3 As Integer
        Dim N4 As Integer
        Dim N5 As Integer

        Dim P1 As Integer
        Dim P2 As Integer
        Dim P3 As Integer
        Dim P4 As Integer
        Dim P5 As Integer
        Dim P6 As Integer

        Dim Q1 As Integer
        Dim Q2 As Integer
        Dim Q3 As Integer
        Dim Q4 As Integer
        Dim Q5 As Integer

        Dim vShift As Integer
        Dim vShift_1 As Integer
        Dim vShift_2 As Integer
        Dim vResult_1 As Boolean
        Dim vResult_2 As Boolean
        Dim vResult_3 As Boolean

        Dim vResult As Integer


        ' Player pass. Only columns 0 and 1 of each vPozicIgrok20 row decide anything. The row
        ' goes on only if f2.fPosRoundPos accepts the pair and f2.fAdvantage_loss does not report
        ' column 1.
        For I = 0 To vNumPozicIgrok20 - 1

            M1 = vPozicIgrok20(I, 0)
            N1 = vPozicIgrok20(I, 1)


            M3 = vPozicIgrok20(I, 3)
            M4 = vPozicIgrok20(I, 4)
            M5 = vPozicIgrok20(I, 5)

            ' VB And does not short-circuit, so f2.fAdvantage_loss(N1) is called even when
            ' f2.fPosRoundPos returns False. The same holds for every And and Or in this file: all
            ' f2 calls inside a condition always run.
            vResult_1 = f2.fPosRoundPos(M1, N1) And Not f2.fAdvantage_loss(N1)

            If vResult_1 Then


                ' Linear scan of vPozicIgrok27 for rows whose column 0 equals M1. If several rows
                ' share that key, each one is processed, not just the first.
                For vShift = 0 To vNumPozicIgrok27 - 1

                    L1 = vPozicIgrok27(vShift, 0)
                    vResult = L1
                    If vResult = M1 Then

                        M2 = vPozicIgrok27(vShift, 0)
                        ' Columns 1 and 2 form the pair (N2, N3) used as keys at the next level.
                        ' Columns 3 and 4 form the pair (N4, N5) that later rows are compared
                        ' against.
                        N2 = vPozicIgrok27(vShift, 1)

                        N3 = vPozicIgrok27(vShift, 2)
                        N4 = vPozicIgrok27(vShift, 3)
                        N5 = vPozicIgrok27(vShift, 4)

                        vResult_2 = True

                        If vResult_2 Then


                            ' Scans vPozicIgrok15 for rows whose column 0 is either member of (N2,
                            ' N3). The Or makes a row match once per J even if N2 equals N3.
                            For J = 0 To vNumPozicIgrok15 - 1

                                L1 = vPozicIgrok15(J, 0)
                                vResult = L1
                                If vResult = N2 Or vResult = N3 Then

                                    P1 = vPozicIgrok15(J, 0)

                                    P2 = vPozicIgrok15(J, 1)
                                    P3 = vPozicIgrok15(J, 2)

                                    P4 = vPozicIgrok15(J, 6)
                                    P5 = vPozicIgrok15(J, 7)

                                    P6 = vPozicIgrok15(J, 3)


                                    ' Row J is kept only if its column 3 value P6 is neither
                                    ' member of (N4, N5), and neither column 6 nor column 7 is
                                    ' reported by f2.fAdvantage_loss. Example: N4 = 3, N5 = 8 and
                                    ' P6 = 8 drops the row.
                                    vResult_3 = (P6 <> N4) And (P6 <> N5) And Not (f2.fAdvantage_loss(P4)) And Not (f2.fAdvantage_loss(P5))

                                    If vResult_3 Then

                                        ' Sets L2 to the partner of the matched key. L1 here is
                                        ' column 0 of a row already known to equal N2 or N3, so
                                        ' one branch always fires and vShift_1 always ends at 1.
                                        ' When N2 equals N3, the first branch wins.
                                        vShift_1 = 0

                                        If vShift_1 = 0 Then
                                            If L1 = N2 Then
                                                L2 = N3
                                                vShift_1 = 1
                                            End If
                                        End If

                                        If vShift_1 = 0 Then
                                            If L1 = N3 Then
                                                L2 = N2
                                                vShift_1 = 1
                                            End If
                                        End If


                                        If vShift_1 = 1 Then

                                            vResult_3 = True

                                            If vResult_3 Then


                                                ' Third scan, again over vPozicIgrok27, now for rows
                                                ' keyed by P2 or P3. The row found at vShift is
                                                ' included too if its column 0 equals P2 or P3.
                                                For K = 0 To vNumPozicIgrok27 - 1

                                                    L1 = vPozicIgrok27(K, 0)
                                                    vResult = L1
                                                    If vResult = P2 Or vResult = P3 Then

                                                        Q1 = vPozicIgrok27(K, 0)

                                                        Q2 = vPozicIgrok27(K, 1)
                                                        Q3 = vPozicIgrok27(K, 2)

                                                        Q4 = vPozicIgrok27(K, 3)
                                                        Q5 = vPozicIgrok27(K, 4)

                                                        ' Skips the row when (Q4, Q5) is the same unordered
                                                        ' pair as (N4, N5). With N4 = 3 and N5 = 8, both Q4
                                                        ' = 3, Q5 = 8 and Q4 = 8, Q5 = 3 fall into the empty
                                                        ' Then branch, while Q4 = 3, Q5 = 9 goes on to the
                                                        ' Else.
                                                        If (Q4 = N4 And Q5 = N5) Or (Q4 = N5 And Q5 = N4) Then
                                                        Else

                                                            ' Also requires that P6 appear in neither position
                                                            ' of (Q4, Q5). This is the same exclusion already
                                                            ' applied against (N4, N5) one level up.
                                                            If (Q4 <> P6) And (Q5 <> P6) Then

                                                                ' Sets L3 to the member of (P2, P3) that was not
                                                                ' matched. As with L2, one branch always fires
                                                                ' because the row was selected on P2 or P3, and P2
                                                                ' equal to P3 gives L3 = P3.
                                                                vShift_2 = 0

                                                                If vShift_2 = 0 Then
                                                                    If L1 = P2 Then
                                                                        L3 = P3
                                                                        vShift_2 = 1
                                                                    End If
                                                                End If

                                                                If vShift_2 = 0 Then
                                                                    If L1 = P3 Then
                                                                        L3 = P2
                                                                        vShift_2 = 1
                                                                    End If
                                                                End If

                                                                If vShift_2 = 1 Then

                                                                    ' The chain continues only if that unmatched member
                                                                    ' is not reported by f2.fAdvantage_loss.
                                                                    vResult_1 = Not (f2.fAdvantage_loss(L3))

                                                                    If vResult_1 Then

                                                                        ' VB binds Not tighter than And and And tighter than
                                                                        ' Or, so this reads: f2.fCourseIsResolved_2(Q2, n)
                                                                        ' And ((Igrok = "+" And Not
                                                                        ' f2.fCheck_DangerousCagesAtDagger(Q2)) Or Igrok =
                                                                        ' "0"). With Igrok = "0" the dagger result is
                                                                        ' ignored. Any Igrok other than "+" or "0" makes the
                                                                        ' test False.
                                                                        vResult_2 = ((f2.fCourseIsResolved_2(Q2, n)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(Q2)) Or (Igrok = "0")))

                                                                        If vResult_2 Then

                                                                            vResult_3 = Not (f2.fAdvantage_loss(Q3))

                                                                            If vResult_3 Then

                                                                                ' Q2 is passed only when its partner Q3 is also not
                                                                                ' reported by f2.fAdvantage_loss. The trailing
                                                                                ' arguments are fixed, and 10 and 2 are the only
                                                                                ' values here that are not -1.
                                                                                fMass3_Mass26(Q2, -1, 10, 2, -1, -1, -1, -1)
                                                                            End If
                                                                        End If


                                                                        ' Q3 is tested independently with the roles swapped,
                                                                        ' so one row can emit Q2, Q3, both or neither.
                                                                        ' vResult_2 and vResult_3 are simply overwritten and
                                                                        ' carry nothing between the two tests.
                                                                        vResult_3 = ((f2.fCourseIsResolved_2(Q3, n)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(Q3)) Or (Igrok = "0")))

                                                                        If vResult_3 Then

                                                                            vResult_2 = Not (f2.fAdvantage_loss(Q2))

                                                                            If vResult_2 Then

                                                                                fMass3_Mass26(Q3, -1, 10, 2, -1, -1, -1, -1)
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

                                End If

                            Next

                        End If


                    End If

                Next

            End If

        Next

        ' Opponent pass. It walks the same chain over the vPozicProtivnik tables with the same
        ' column layout, using f2.fAdvantage_prize_4Z wherever the player pass uses
        ' f2.fAdvantage_loss.
        For I = 0 To vNumPozicProtivnik20 - 1

            M1 = vPozicProtivnik20(I, 0)
            N1 = vPozicProtivnik20(I, 1)


            M3 = vPozicProtivnik20(I, 3)
            M4 = vPozicProtivnik20(I, 4)
            M5 = vPozicProtivnik20(I, 5)

            ' Same row filter as the player pass: f2.fPosRoundPos must accept (M1, N1), and column
            ' 1 must not be reported by f2.fAdvantage_prize_4Z.
            vResult_3 = f2.fPosRoundPos(M1, N1) And Not f2.fAdvantage_prize_4Z(N1)

            If vResult_3 Then


                For vShift = 0 To vNumPozicProtivnik27 - 1

                    L1 = vPozicProtivnik27(vShift, 0)
                    vResult = L1
                    If vResult = M1 Then

                        M2 = vPozicProtivnik27(vShift, 0)
                        N2 = vPozicProtivnik27(vShift, 1)

                        N3 = vPozicProtivnik27(vShift, 2)
                        N4 = vPozicProtivnik27(vShift, 3)
                        N5 = vPozicProtivnik27(vShift, 4)

                        vResult_1 = True

                        If vResult_1 Then


                            For J = 0 To vNumPozicProtivnik15 - 1

                                L1 = vPozicProtivnik15(J, 0)
                                vResult = L1
                                ' Picks rows of vPozicProtivnik15 keyed by either member of (N2,
                                ' N3). Columns 1 and 2 give the next keys, column 3 gives P6, and
                                ' columns 6 and 7 feed the filter.
                                If vResult = N2 Or vResult = N3 Then

                                    P1 = vPozicProtivnik15(J, 0)

                                    P2 = vPozicProtivnik15(J, 1)
                                    P3 = vPozicProtivnik15(J, 2)

                                    P4 = vPozicProtivnik15(J, 6)
                                    P5 = vPozicProtivnik15(J, 7)

                                    P6 = vPozicProtivnik15(J, 3)


                                    ' Applies the same P6 exclusion against (N4, N5) and the same
                                    ' two-column filter, this time with f2.fAdvantage_prize_4Z.
                                    vResult_2 = (P6 <> N4) And (P6 <> N5) And Not (f2.fAdvantage_prize_4Z(P4)) And Not (f2.fAdvantage_prize_4Z(P5))

                                    If vResult_2 Then

                                        vShift_1 = 0

                                        If vShift_1 = 0 Then
                                            If L1 = N2 Then
                                                L2 = N3
                                                vShift_1 = 1
                                            End If
                                        End If

                                        If vShift_1 = 0 Then
                                            If L1 = N3 Then
                                                L2 = N2
                                                vShift_1 = 1
                                            End If
                                        End If


                                        If vShift_1 = 1 Then

                                            vResult_1 = True

                                            If vResult_1 Then


                                                For K = 0 To vNumPozicProtivnik27 - 1

                                                    L1 = vPozicProtivnik27(K, 0)
                                                    vResult = L1
                                                    If vResult = P2 Or vResult = P3 Then

                                                        Q1 = vPozicProtivnik27(K, 0)

                                                        Q2 = vPozicProtivnik27(K, 1)
                                                        Q3 = vPozicProtivnik27(K, 2)

                                                        Q4 = vPozicProtivnik27(K, 3)
                                                        Q5 = vPozicProtivnik27(K, 4)

                                                        ' Same unordered-pair skip against (N4, N5) as in
                                                        ' the player pass, followed by the same P6
                                                        ' exclusion.
                                                        If (Q4 = N4 And Q5 = N5) Or (Q4 = N5 And Q5 = N4) Then
                                                        Else

                                                            If (Q4 <> P6) And (Q5 <> P6) Then

                                                                vShift_2 = 0

                                                                If vShift_2 = 0 Then
                                                                    If L1 = P2 Then
                                                                        L3 = P3
                                                                        vShift_2 = 1
                                                                    End If
                                                                End If

                                                                If vShift_2 = 0 Then
                                                                    If L1 = P3 Then
                                                                        L3 = P2
                                                                        vShift_2 = 1
                                                                    End If
                                                                End If

                                                                If vShift_2 = 1 Then

                                                                    ' L3 is the unmatched member of (P2, P3), chosen as
                                                                    ' before, and it must not be reported by
                                                                    ' f2.fAdvantage_prize_4Z.
                                                                    vResult_3 = Not (f2.fAdvantage_prize_4Z(L3))

                                                                    If vResult_3 Then

                                                                        ' Stricter than the player test. Besides
                                                                        ' f2.fCourseIsResolved_2 with n, the candidate must
                                                                        ' also pass f2.fCourseIsResolved_2 with the literal
                                                                        ' 2. The Igrok clause groups the same way, so Igrok
                                                                        ' = "0" still bypasses the dagger check.
                                                                        vResult_1 = ((f2.fCourseIsResolved_2(Q2, n)) And (f2.fCourseIsResolved_2(Q2, 2)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(Q2)) Or (Igrok = "0")))

                                                                        If vResult_1 Then

                                                                            vResult_2 = Not (f2.fAdvantage_prize_4Z(Q3))

                                                                            If vResult_2 Then

                                                                                ' Opponent candidates get 1 in the fourth argument
                                                                                ' instead of 2. The other arguments match the player
                                                                                ' pass.
                                                                                fMass3_Mass26(Q2, -1, 10, 1, -1, -1, -1, -1)
                                                                            End If
                                                                        End If


                                                                        ' Symmetric test for Q3, which is emitted only if Q2
                                                                        ' is not reported by f2.fAdvantage_prize_4Z.
                                                                        vResult_2 = ((f2.fCourseIsResolved_2(Q3, n)) And (f2.fCourseIsResolved_2(Q3, 2)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(Q3)) Or (Igrok = "0")))

                                                                        If vResult_2 Then

                                                                            vResult_1 = Not (f2.fAdvantage_prize_4Z(Q2))

                                                                            If vResult_1 Then

                                                                                fMass3_Mass26(Q3, -1, 10, 1, -1, -1, -1, -1)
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

                                End If

                            Next

                        End If


                    End If

                Next

            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds a shorter chain per pass. A row of the *20 table gives key M1. Any *13 row holding M1
    ''' in column 0, 3, 4 or 5 yields the other three of those values as R1..R3. Any *24 row keyed
    ''' by one of R1..R3 leaves the remaining two, S1 and S2, as candidates. Unlike the previous
    ''' method, the *20 row is not checked with f2.fPosRoundPos.
    ''' </summary>
    Private Sub fF14Z_11B_Plus_11B_13()

        Dim I As Integer
        Dim J As Integer

        Dim M1 As Integer
        Dim M2 As Integer
        Dim M3 As Integer
        Dim M4 As Integer
        Dim M5 As Integer

        Dim N1 As Integer
        Dim N2 As Integer
        Dim N3 As Integer
        Dim N4 As Integer

        Dim P1 As Integer
        Dim P2 As Integer
        Dim P3 As Integer
        Dim P4 As Integer
        Dim P5 As Integer
        Dim P6 As Integer

        Dim Q1 As Integer
        Dim Q2 As Integer
        Dim Q3 As Integer
        Dim Q4 As Integer
        Dim Q5 As Integer
        Dim Q6 As Integer

        Dim R1 As Integer
        Dim R2 As Integer
        Dim R3 As Integer

        Dim S1 As Integer
        Dim S2 As Integer


        Dim vShift As Integer
        Dim vShift_1 As Integer
        Dim vShift_2 As Integer
        Dim vResult_1 As Boolean
        Dim vResult_2 As Boolean
        Dim vResult_3 As Boolean


        For I = 0 To vNumPozicIgrok20 - 1

            M1 = vPozicIgrok20(I, 0)
            N1 = vPozicIgrok20(I, 1)


            M3 = vPozicIgrok20(I, 3)
            M4 = vPozicIgrok20(I, 4)
            M5 = vPozicIgrok20(I, 5)

            ' Only column 1 is filtered here. Column 0 is the key searched for in the *13 rows.
            vResult_1 = Not f2.fAdvantage_loss(N1)

            If vResult_1 Then


                For vShift = 0 To vNumPozicIgrok13 - 1

                    M2 = vPozicIgrok13(vShift, 0)
                    N2 = vPozicIgrok13(vShift, 3)
                    N3 = vPozicIgrok13(vShift, 4)
                    N4 = vPozicIgrok13(vShift, 5)
                    ' Select Case compares M1 with each listed value in turn, so a row is taken if
                    ' M1 sits in any of columns 0, 3, 4 or 5. A row holding M1 twice still enters
                    ' once.
                    Select Case M1

                        Case M2, N2, N3, N4

                            P1 = vPozicIgrok13(vShift, 0)

                            P2 = vPozicIgrok13(vShift, 3)
                            P3 = vPozicIgrok13(vShift, 4)
                            P4 = vPozicIgrok13(vShift, 5)

                            P5 = vPozicIgrok13(vShift, 8)
                            P6 = vPozicIgrok13(vShift, 9)

                            ' Columns 8 and 9 of the matched row gate it: neither may be reported
                            ' by f2.fAdvantage_loss.
                            vResult_2 = ((Not (f2.fAdvantage_loss(P5))) And _
                            (Not (f2.fAdvantage_loss(P6))))

                            If vResult_2 Then

                                ' R1..R3 are the three values of the row other than the one equal
                                ' to M1, kept in column order. Example: M2 = 5, N2 = 7, N3 = 9, N4
                                ' = 11 and M1 = 9 give R1 = 5, R2 = 7, R3 = 11. The checks stop at
                                ' the first match, so a duplicated M1 is removed only once, and
                                ' the Select Case guarantees one branch fires.
                                vShift_1 = 0

                                If vShift_1 = 0 Then
                                    If M1 = M2 Then
                                        R1 = N2
                                        R2 = N3
                                        R3 = N4
                                        vShift_1 = 1
                                    End If
                                End If

                                If vShift_1 = 0 Then
                                    If M1 = N2 Then
                                        R1 = M2
                                        R2 = N3
                                        R3 = N4
                                        vShift_1 = 1
                                    End If
                                End If

                                If vShift_1 = 0 Then
                                    If M1 = N3 Then
                                        R1 = M2
                                        R2 = N2
                                        R3 = N4
                                        vShift_1 = 1
                                    End If
                                End If

                                If vShift_1 = 0 Then
                                    If M1 = N4 Then
                                        R1 = M2
                                        R2 = N2
                                        R3 = N3
                                        vShift_1 = 1
                                    End If
                                End If


                                If vShift_1 = 1 Then

                                    vResult_2 = True

                                    If vResult_2 Then


                                        ' Scans vPozicIgrok24 for rows whose column 0 equals R1,
                                        ' R2 or R3. M2 is reused to hold that column 0 value.
                                        ' R1..R3 were already copied, so they keep their values,
                                        ' and the next vShift iteration reloads M2 from the *13
                                        ' table.
                                        For J = 0 To vNumPozicIgrok24 - 1

                                            M2 = vPozicIgrok24(J, 0)

                                            Select Case M2
                                                Case R1, R2, R3

                                                    Q1 = vPozicIgrok24(J, 1)
                                                    Q2 = vPozicIgrok24(J, 4)
                                                    Q3 = vPozicIgrok24(J, 5)

                                                    Q4 = vPozicIgrok24(J, 2)
                                                    Q5 = vPozicIgrok24(J, 3)

                                                    Q6 = vPozicIgrok24(J, 0)

                                                    ' Columns 1, 4 and 5 of the *24 row must all be free
                                                    ' of f2.fAdvantage_loss for the row to count.
                                                    vResult_3 = Not (f2.fAdvantage_loss(Q1)) And _
                                                    Not (f2.fAdvantage_loss(Q2)) And _
                                                    Not (f2.fAdvantage_loss(Q3))

                                                    If vResult_3 Then

                                                        ' S1 and S2 are the two R values left after removing
                                                        ' the one equal to M2, in order. Continuing the
                                                        ' example, a *24 row keyed 7 gives S1 = 5, S2 = 11,
                                                        ' and one keyed 11 gives S1 = 5, S2 = 7. As before,
                                                        ' exactly one branch fires.
                                                        vShift_2 = 0

                                                        If vShift_2 = 0 Then
                                                            If M2 = R1 Then
                                                                S1 = R2
                                                                S2 = R3
                                                                vShift_2 = 1
                                                            End If
                                                        End If

                                                        If vShift_2 = 0 Then
                                                            If M2 = R2 Then
                                                                S1 = R1
                                                                S2 = R3
                                                                vShift_2 = 1
                                                            End If
                                                        End If

                                                        If vShift_2 = 0 Then
                                                            If M2 = R3 Then
                                                                S1 = R1
                                                                S2 = R2
                                                                vShift_2 = 1
                                                            End If
                                                        End If

                                                        If vShift_2 = 1 Then

                                                            vResult_1 = True

                                                            If vResult_1 Then

                                                                ' Same acceptance rule as in the first method.
                                                                ' f2.fCourseIsResolved_2(S1, n) must hold, and
                                                                ' unless Igrok is "0", Igrok must be "+" with S1 not
                                                                ' flagged by f2.fCheck_DangerousCagesAtDagger.
                                                                vResult_3 = ((f2.fCourseIsResolved_2(S1, n)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(S1)) Or (Igrok = "0")))

                                                                If vResult_3 Then

                                                                    vResult_2 = Not (f2.fAdvantage_loss(S2))

                                                                    If vResult_2 Then

                                                                        ' S1 is emitted only if its partner S2 is not
                                                                        ' reported by f2.fAdvantage_loss. It uses the same
                                                                        ' argument list as the player pass of the first
                                                                        ' method.
                                                                        fMass3_Mass26(S1, -1, 10, 2, -1, -1, -1, -1)
                                                                    End If
                                                                End If


                                                                ' S2 is tested independently with the partner roles
                                                                ' swapped, so each *24 row can emit zero, one or two
                                                                ' values.
                                                                vResult_2 = ((f2.fCourseIsResolved_2(S2, n)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(S2)) Or (Igrok = "0")))

                                                                If vResult_2 Then

                                                                    vResult_3 = Not (f2.fAdvantage_loss(S1))

                                                                    If vResult_3 Then

                                                                        fMass3_Mass26(S2, -1, 10, 2, -1, -1, -1, -1)
                                                                    End If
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
        Next


        ' Opponent pass of this chain over vPozicProtivnik20, 13 and 24, with
        ' f2.fAdvantage_prize_4Z as every filter.
        For I = 0 To vNumPozicProtivnik20 - 1

            M1 = vPozicProtivnik20(I, 0)
            N1 = vPozicProtivnik20(I, 1)


            M3 = vPozicProtivnik20(I, 3)
            M4 = vPozicProtivnik20(I, 4)
            M5 = vPozicProtivnik20(I, 5)

            ' As in the player pass, only column 1 is filtered, and f2.fPosRoundPos is not
            ' consulted.
            vResult_3 = Not f2.fAdvantage_prize_4Z(N1)

            If vResult_3 Then


                For vShift = 0 To vNumPozicProtivnik13 - 1

                    M2 = vPozicProtivnik13(vShift, 0)
                    N2 = vPozicProtivnik13(vShift, 3)
                    N3 = vPozicProtivnik13(vShift, 4)
                    N4 = vPozicProtivnik13(vShift, 5)
                    ' Same membership test on columns 0, 3, 4 and 5. R1..R3 are built below in the
                    ' same column order, with the same first-match rule.
                    Select Case M1

                        Case M2, N2, N3, N4

                            P1 = vPozicProtivnik13(vShift, 0)

                            P2 = vPozicProtivnik13(vShift, 3)
                            P3 = vPozicProtivnik13(vShift, 4)
                            P4 = vPozicProtivnik13(vShift, 5)

                            P5 = vPozicProtivnik13(vShift, 8)
                            P6 = vPozicProtivnik13(vShift, 9)

                            ' Columns 8 and 9 must both be free of f2.fAdvantage_prize_4Z.
                            vResult_3 = Not f2.fAdvantage_prize_4Z(P5) And _
                            Not f2.fAdvantage_prize_4Z(P6)

                            If vResult_3 Then

                                vShift_1 = 0

                                If vShift_1 = 0 Then
                                    If M1 = M2 Then
                                        R1 = N2
                                        R2 = N3
                                        R3 = N4
                                        vShift_1 = 1
                                    End If
                                End If

                                If vShift_1 = 0 Then
                                    If M1 = N2 Then
                                        R1 = M2
                                        R2 = N3
                                        R3 = N4
                                        vShift_1 = 1
                                    End If
                                End If

                                If vShift_1 = 0 Then
                                    If M1 = N3 Then
                                        R1 = M2
                                        R2 = N2
                                        R3 = N4
                                        vShift_1 = 1
                                    End If
                                End If

                                If vShift_1 = 0 Then
                                    If M1 = N4 Then
                                        R1 = M2
                                        R2 = N2
                                        R3 = N3
                                        vShift_1 = 1
                                    End If
                                End If


                                If vShift_1 = 1 Then

                                    vResult_3 = True

                                    If vResult_3 Then


                                        ' M2 is again reused for column 0 of the *24 row. R1..R3
                                        ' stay fixed for the whole J loop.
                                        For J = 0 To vNumPozicProtivnik24 - 1

                                            M2 = vPozicProtivnik24(J, 0)

                                            Select Case M2
                                                Case R1, R2, R3

                                                    Q1 = vPozicProtivnik24(J, 1)
                                                    Q2 = vPozicProtivnik24(J, 4)
                                                    Q3 = vPozicProtivnik24(J, 5)

                                                    Q4 = vPozicProtivnik24(J, 2)
                                                    Q5 = vPozicProtivnik24(J, 3)

                                                    Q6 = vPozicProtivnik24(J, 0)

                                                    ' Columns 1, 4 and 5 of the *24 row must all be free
                                                    ' of f2.fAdvantage_prize_4Z.
                                                    vResult_2 = Not f2.fAdvantage_prize_4Z(Q1) And _
                                                    Not f2.fAdvantage_prize_4Z(Q2) And _
                                                    Not f2.fAdvantage_prize_4Z(Q3)

                                                    If vResult_2 Then

                                                        vShift_2 = 0

                                                        ' S1 and S2 are the two R values other than the one
                                                        ' matching M2, chosen in the same order as in the
                                                        ' player pass.
                                                        If vShift_2 = 0 Then
                                                            If M2 = R1 Then
                                                                S1 = R2
                                                                S2 = R3
                                                                vShift_2 = 1
                                                            End If
                                                        End If

                                                        If vShift_2 = 0 Then
                                                            If M2 = R2 Then
                                                                S1 = R1
                                                                S2 = R3
                                                                vShift_2 = 1
                                                            End If
                                                        End If

                                                        If vShift_2 = 0 Then
                                                            If M2 = R3 Then
                                                                S1 = R1
                                                                S2 = R2
                                                                vShift_2 = 1
                                                            End If
                                                        End If

                                                        If vShift_2 = 1 Then

                                                            vResult_2 = True

                                                            If vResult_2 Then

                                                                ' f2.fCourseIsResolved_2 must hold both with n and
                                                                ' with 2, as in the opponent pass of the first
                                                                ' method, before the Igrok and dagger clause is
                                                                ' applied.
                                                                vResult_1 = ((f2.fCourseIsResolved_2(S1, n)) And (f2.fCourseIsResolved_2(S1, 2)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(S1)) Or (Igrok = "0")))

                                                                If vResult_1 Then

                                                                    vResult_3 = Not f2.fAdvantage_prize_4Z(S2)

                                                                    If vResult_3 Then

                                                                        ' Opponent values get 1 in the fourth argument, and
                                                                        ' S1 goes out only when S2 is not reported by
                                                                        ' f2.fAdvantage_prize_4Z.
                                                                        fMass3_Mass26(S1, -1, 10, 1, -1, -1, -1, -1)
                                                                    End If
                                                                End If


                                                                ' Mirror test for S2, which is emitted only if S1 is
                                                                ' not reported by f2.fAdvantage_prize_4Z.
                                                                vResult_3 = ((f2.fCourseIsResolved_2(S2, n)) And (f2.fCourseIsResolved_2(S2, 2)) And ((Igrok = "+") And Not (f2.fCheck_DangerousCagesAtDagger(S2)) Or (Igrok = "0")))

                                                                If vResult_3 Then

                                                                    vResult_2 = Not f2.fAdvantage_prize_4Z(S1)

                                                                    If vResult_2 Then

                                                                        fMass3_Mass26(S2, -1, 10, 1, -1, -1, -1, -1)
                                                                    End If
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
        Next

    End Sub

End Class
