' Three search routines share one class's tables and each tries to pick a value for vPozicIgrok.
' Each walks a chain of rows across the two-dimensional tables vPozicProtivnik20,
' vPozicProtivnik24, vPozicProtivnik30, vPozicProtivnik31 and vPozicProtivnik15. From one row it
' takes a value from a given column, finds rows whose column 0 holds that value, and repeats.
' Every link must pass f2.fAdvantage_prize_4Z returning False on chosen columns. The final step
' must pass f2.fCourseIsResolved_2(candidate, 2). On the first full chain in loop order, a routine
' stores the candidate in vPozicIgrok, sets vFlag3 to 1 and leaves at once; with no match, both
' fields stay as they were.
Partial Public Class myPriv1

    ''' <summary>
    ''' Runs only when Protivnik is "0". It builds a four-link chain that starts at vA1: a row of
    ''' table 15, two more rows of table 15, then a row of table 24. Each step moves to a row whose
    ''' column 0 equals column 1 or column 2 of the step before. The column-3 values of the three
    ''' table-15 rows must all differ, and neither column 2 nor column 3 of the table-24 row may
    ''' equal any of them. On success vA1 becomes the choice.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_22_Plus_22_32_Plus_32_13()
        ' This is a string comparison, so the whole search is skipped for any other value of
        ' Protivnik.
        If Protivnik = "0" Then
            Dim I As Integer
            ' Each vPozicProtivnik* table is read from row 0 up to its count minus one. A count of
            ' 0 skips the loop. Each table must hold at least that many rows and the columns read
            ' here (up to column 5 for table 20 and column 7 for table 15).
            For I = 0 To vNumPozicProtivnik20 - 1
                Dim vA1, vX0, vY0, vX3Z3, vY3Z3 As Integer
                ' Column 0 of a table-20 row is the candidate that is stored in vPozicIgrok if the
                ' chain below completes.
                vA1 = vPozicProtivnik20(I, 0)
                vX0 = vPozicProtivnik20(I, 1)
                vY0 = vPozicProtivnik20(I, 3)
                vX3Z3 = vPozicProtivnik20(I, 4)
                vY3Z3 = vPozicProtivnik20(I, 5)
                ' VB's And does not short-circuit, so both f2 calls run for every row. The
                ' comparison binds tighter than And, so this reads as fPosRoundPos(...) And
                ' (fAdvantage_prize_4Z(vX0) = False).
                If f2.fPosRoundPos(vA1, vX0) And f2.fAdvantage_prize_4Z(vX0) = False Then
                    Dim J As Integer
                    ' Table 30 acts only as a membership test for vA1: nothing from the matching
                    ' row is read. If vA1 appears in k rows of table 30, the whole inner search
                    ' runs k times with the same outcome.
                    For J = 0 To vNumPozicProtivnik30 - 1
                        Dim vA2 As Integer
                        vA2 = vPozicProtivnik30(J, 0)
                        Select Case vA2
                            Case vA1
                                Dim L As Integer
                                ' Finds the table-15 rows that start at vA1. Their columns 1 and 2
                                ' (vY11, vX31) are the two branches the chain may follow next, and
                                ' column 3 (vF4) is the first value the later rows must avoid.
                                For L = 0 To vNumPozicProtivnik15 - 1
                                    Dim vA3 As Integer
                                    vA3 = vPozicProtivnik15(L, 0)
                                    Select Case vA3
                                        Case vA1
                                            Dim vX11, vY11, vX31, vY31, vX4Z4, vY4Z4, vF4 As Integer
                                            ' vX11 equals vA1 here because the Case has just
                                            ' matched column 0 against vA1.
                                            vX11 = vPozicProtivnik15(L, 0)
                                            vY11 = vPozicProtivnik15(L, 1)
                                            vX31 = vPozicProtivnik15(L, 2)
                                            vX4Z4 = vPozicProtivnik15(L, 6)
                                            vY4Z4 = vPozicProtivnik15(L, 7)
                                            vF4 = vPozicProtivnik15(L, 3)
                                            ' Columns 6 and 7 of every table-15 row used in the
                                            ' chain must both give False from
                                            ' f2.fAdvantage_prize_4Z; the same test is repeated
                                            ' for rows M and J1.
                                            If f2.fAdvantage_prize_4Z(vX4Z4) = False And f2.fAdvantage_prize_4Z(vY4Z4) = False Then
                                                Dim M As Integer
                                                ' Second link: rows of table 15 whose column 0 is
                                                ' either branch of row L. Requiring column 3 to
                                                ' differ from vF4 also excludes row L itself,
                                                ' because a row always has the same column 3 as
                                                ' itself.
                                                For M = 0 To vNumPozicProtivnik15 - 1
                                                    Dim vA4 As Integer
                                                    vA4 = vPozicProtivnik15(M, 0)
                                                    Select Case vA4
                                                        Case vY11, vX31
                                                            Dim vX1, vY1, vX3, vY3, vX4Z, vY4Z, vF4I As Integer
                                                            vX1 = vPozicProtivnik15(M, 0)
                                                            vY1 = vPozicProtivnik15(M, 1)
                                                            vX3 = vPozicProtivnik15(M, 2)
                                                            vX4Z = vPozicProtivnik15(M, 6)
                                                            vY4Z = vPozicProtivnik15(M, 7)
                                                            vF4I = vPozicProtivnik15(M, 3)
                                                            ' vF4I is column 3 of row M; it joins vF4 in the set
                                                            ' of values the next links must avoid.
                                                            If vF4I <> vF4 And f2.fAdvantage_prize_4Z(vX4Z) = False And f2.fAdvantage_prize_4Z(vY4Z) = False Then
                                                                Dim vA3I, vF3, vB3, vK3 As Integer
                                                                ' The Case already matched vY11 or vX31, so one of
                                                                ' the two branches always sets vK3 to 1 and vF3 to
                                                                ' the other branch. When vY11 equals vX31 the first
                                                                ' branch wins, and vF3 gets the same value.
                                                                vK3 = 0
                                                                If vK3 = 0 Then
                                                                    If vA4 = vY11 Then
                                                                        vF3 = vX31
                                                                        vK3 = 1
                                                                    End If
                                                                End If
                                                                If vK3 = 0 Then
                                                                    If vA4 = vX31 Then
                                                                        vF3 = vY11
                                                                        vK3 = 1
                                                                    End If
                                                                End If
                                                                If vK3 = 1 Then
                                                                    If True Then
                                                                        Dim J1 As Integer
                                                                        ' Third link: table-15 rows whose column 0 is column
                                                                        ' 1 or column 2 of row M (vY1, vX3).
                                                                        For J1 = 0 To vNumPozicProtivnik15 - 1
                                                                            Dim vA3I1 As Integer
                                                                            vA3I1 = vPozicProtivnik15(J1, 0)
                                                                            Select Case vA3I1
                                                                                Case vY1, vX3
                                                                                    Dim vX11I, vY11I, vX31I, vY31I, vX4Z4I, vY4Z4I, vF4I1 As Integer
                                                                                    vX11I = vPozicProtivnik15(J1, 0)
                                                                                    vY11I = vPozicProtivnik15(J1, 1)
                                                                                    vX31I = vPozicProtivnik15(J1, 2)
                                                                                    vX4Z4I = vPozicProtivnik15(J1, 6)
                                                                                    vY4Z4I = vPozicProtivnik15(J1, 7)
                                                                                    vF4I1 = vPozicProtivnik15(J1, 3)
                                                                                    ' Column 3 must differ from both earlier column-3
                                                                                    ' values, which also keeps rows L and M from being
                                                                                    ' reused. For example, with vF4 = 100 and vF4I =
                                                                                    ' 101, a row with column 3 of 100 or 101 is skipped.
                                                                                    If vF4I1 <> vF4 And vF4I1 <> vF4I And f2.fAdvantage_prize_4Z(vX4Z4I) = False And f2.fAdvantage_prize_4Z(vY4Z4I) = False Then
                                                                                        Dim A1I1, F11, B1, K1 As Integer
                                                                                        K1 = 0
                                                                                        ' Same pairing as with vK3: F11 becomes whichever of
                                                                                        ' vY1 and vX3 the match did not use, and K1 always
                                                                                        ' ends at 1 because the Case guaranteed a match.
                                                                                        If K1 = 0 Then
                                                                                            If vA3I1 = vY1 Then
                                                                                                F11 = vX3
                                                                                                K1 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If K1 = 0 Then
                                                                                            If vA3I1 = vX3 Then
                                                                                                F11 = vY1
                                                                                                K1 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If K1 = 1 Then
                                                                                            If True Then
                                                                                                Dim J2 As Integer
                                                                                                ' Last link: table-24 rows whose column 0 is column
                                                                                                ' 1 or column 2 of row J1. Here columns 2 and 3 of
                                                                                                ' the row are checked against the three column-3
                                                                                                ' values, and columns 1, 4 and 5 go through f2.
                                                                                                For J2 = 0 To vNumPozicProtivnik24 - 1
                                                                                                    Dim vA1I2 As Integer
                                                                                                    vA1I2 = vPozicProtivnik24(J2, 0)
                                                                                                    Select Case vA1I2
                                                                                                        Case vY11I, vX31I
                                                                                                            Dim vA0, vX8Z8, vY8Z8, vX9Z9, vY9Z9, vX2Z2I, vY2Z2I As Integer
                                                                                                            vX9Z9 = vPozicProtivnik24(J2, 1)
                                                                                                            vX8Z8 = vPozicProtivnik24(J2, 4)
                                                                                                            vY8Z8 = vPozicProtivnik24(J2, 5)
                                                                                                            vX2Z2I = vPozicProtivnik24(J2, 2)
                                                                                                            vY2Z2I = vPozicProtivnik24(J2, 3)
                                                                                                            vA0 = vPozicProtivnik24(J2, 0)
                                                                                                            ' All six inequalities must hold. For example, if
                                                                                                            ' the three table-15 rows had column 3 values 100,
                                                                                                            ' 101 and 102, a table-24 row with 102 in column 2
                                                                                                            ' or column 3 is rejected.
                                                                                                            If vX2Z2I <> vF4 And vY2Z2I <> vF4 And vX2Z2I <> vF4I And vY2Z2I <> vF4I And vX2Z2I <> vF4I1 And vY2Z2I <> vF4I1 And f2.fAdvantage_prize_4Z(vX9Z9) = False And f2.fAdvantage_prize_4Z(vX8Z8) = False And f2.fAdvantage_prize_4Z(vY8Z8) = False Then
                                                                                                                Dim vC0, F0, B0, K0 As Integer
                                                                                                                K0 = 0
                                                                                                                ' F0 is the branch of row J1 that the table-24 row
                                                                                                                ' did not start from. It must also pass
                                                                                                                ' f2.fAdvantage_prize_4Z before the candidate is
                                                                                                                ' accepted.
                                                                                                                If K0 = 0 Then
                                                                                                                    If vA1I2 = vY11I Then
                                                                                                                        F0 = vX31I
                                                                                                                        K0 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If K0 = 0 Then
                                                                                                                    If vA1I2 = vX31I Then
                                                                                                                        F0 = vY11I
                                                                                                                        K0 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If K0 = 1 Then
                                                                                                                    If f2.fAdvantage_prize_4Z(F0) = False Then
                                                                                                                        ' The choice stored is vA1 from the outer table-20
                                                                                                                        ' row, not any value found deeper in the chain. The
                                                                                                                        ' final gate is fCourseIsResolved_2(vA1, 2); if it
                                                                                                                        ' fails, the loops go on to the next combination.
                                                                                                                        If f2.fCourseIsResolved_2(vA1, 2) Then
                                                                                                                            ' Exit Sub leaves every nested loop at once, so the
                                                                                                                            ' first accepted combination in loop order (I, then
                                                                                                                            ' J, L, M, J1, J2) decides the result. vFlag3 is
                                                                                                                            ' only ever set to 1 here, never cleared.
                                                                                                                            vPozicIgrok = vA1
                                                                                                                            vFlag3 = 1
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                    End Select
                                                                                                Next J2
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next J1
                                                                    End If
                                                                End If
                                                            End If
                                                    End Select
                                                Next M
                                            End If
                                    End Select
                                Next L
                        End Select
                    Next J
                End If
            Next I
        End If
    End Sub


    ''' <summary>
    ''' Runs without checking Protivnik. It pairs a table-24 row starting at vA1 with a second
    ''' table-24 row starting at that row's column 1 (vX8). It then confirms the second row through
    ''' a table-20 row, and on success chooses vX8, not vA1.
    ''' </summary>
    Private Sub fProtection_14Z_13_Plus_13_23_Plus_23_24Z()
        ' These locals live for the whole call, but F4 and F3 are only read in the same iteration
        ' in which their flag (K2IA3, vK2) has just been set, so nothing leaks between rows.
        Dim vK2, F4, F3 As Integer
        Dim I As Integer
        ' Outer scan: every table-20 row whose column 1 gives False from f2.fAdvantage_prize_4Z is
        ' a possible start vA1.
        For I = 0 To vNumPozicProtivnik20 - 1
            Dim vA1, vX0, vY0, vX3Z3, vY3Z3 As Integer
            vA1 = vPozicProtivnik20(I, 0)
            vX0 = vPozicProtivnik20(I, 1)
            vY0 = vPozicProtivnik20(I, 3)
            vX3Z3 = vPozicProtivnik20(I, 4)
            vY3Z3 = vPozicProtivnik20(I, 5)
            If f2.fAdvantage_prize_4Z(vX0) = False Then
                Dim J As Integer
                ' Table-24 rows whose column 0 equals vA1. Each one supplies vX8 (column 1), the
                ' pair vY8/vX9 (columns 4 and 5) and the pair vX2Z2/vY2Z2 (columns 2 and 3).
                For J = 0 To vNumPozicProtivnik24 - 1
                    Dim vA0 As Integer
                    vA0 = vPozicProtivnik24(J, 0)
                    Select Case vA0
                        Case vA1
                            Dim vX8, vY8, vX9, vX2Z2, vY2Z2, vA8 As Integer
                            vX8 = vPozicProtivnik24(J, 1)
                            vY8 = vPozicProtivnik24(J, 4)
                            vX9 = vPozicProtivnik24(J, 5)
                            vX2Z2 = vPozicProtivnik24(J, 2)
                            vY2Z2 = vPozicProtivnik24(J, 3)
                            vA8 = vPozicProtivnik24(J, 0)
                            If True Then
                                Dim L As Integer
                                ' Second table-24 row: its column 0 must equal vX8, the first
                                ' row's column 1. Its columns 4 and 5 (vY4, vY5) and columns 2 and
                                ' 3 (vX2, vY2) are compared with the first row's pairs below.
                                For L = 0 To vNumPozicProtivnik24 - 1
                                    Dim vA2, vX2, vY2 As Integer
                                    vA2 = vPozicProtivnik24(L, 0)
                                    Select Case vA2
                                        Case vX8
                                            Dim vX4, vY4, vX5, vY5 As Integer
                                            vX4 = vPozicProtivnik24(L, 1)
                                            vY4 = vPozicProtivnik24(L, 4)
                                            vY5 = vPozicProtivnik24(L, 5)
                                            vX2 = vPozicProtivnik24(L, 2)
                                            vY2 = vPozicProtivnik24(L, 3)
                                            vX5 = vPozicProtivnik24(L, 0)
                                            ' And binds tighter than Or, so this tests whether
                                            ' {vY4, vY5} equals {vY8, vX9} as an unordered pair.
                                            ' If it does, the empty Then branch skips this row;
                                            ' only rows whose column-4/5 pair differs go on.
                                            If vY4 = vY8 And vY5 = vX9 Or vY4 = vX9 And vY5 = vY8 Then
                                            Else
                                                ' The opposite demand for columns 2 and 3: they must
                                                ' hold the same two values as the first row's
                                                ' columns 2 and 3, in either order. For example,
                                                ' (10, 11) matches (11, 10).
                                                If vX2 = vX2Z2 And vY2 = vY2Z2 Or vX2 = vY2Z2 And vY2 = vX2Z2 Then
                                                    Dim K As Integer
                                                    ' Looks for table-20 rows whose column 0 equals vX4,
                                                    ' the second row's column 1, and whose column 1
                                                    ' passes the f2 check.
                                                    For K = 0 To vNumPozicProtivnik20 - 1
                                                        Dim vA3 As Integer
                                                        vA3 = vPozicProtivnik20(K, 0)
                                                        Select Case vA3
                                                            Case vX4
                                                                Dim vX1, vY1, vX3, vY3, vF3 As Integer
                                                                vX1 = vPozicProtivnik20(K, 0)
                                                                vY1 = vPozicProtivnik20(K, 1)
                                                                vX3 = vPozicProtivnik20(K, 3)
                                                                vY3 = vPozicProtivnik20(K, 4)
                                                                vF3 = vPozicProtivnik20(K, 5)
                                                                If f2.fAdvantage_prize_4Z(vY1) = False Then
                                                                    Dim K2IA3, B4, K4 As Integer
                                                                    K2IA3 = 0
                                                                    ' vX1 equals vX4 here, so F4 is set only when vX4 is
                                                                    ' one of the first row's column-4/5 values: the
                                                                    ' other of that pair becomes F4. If vX4 is neither,
                                                                    ' K2IA3 stays 0 and this row adds nothing.
                                                                    If K2IA3 = 0 Then
                                                                        If vY8 = vX1 Then
                                                                            F4 = vX9
                                                                            K2IA3 = 1
                                                                        End If
                                                                    End If
                                                                    If K2IA3 = 0 Then
                                                                        If vX9 = vX1 Then
                                                                            F4 = vY8
                                                                            K2IA3 = 1
                                                                        End If
                                                                    End If
                                                                    If K2IA3 = 1 Then
                                                                        If f2.fAdvantage_prize_4Z(F4) = False Then
                                                                            vK2 = 0
                                                                            ' The second row's column-4/5 pair must contain vA1,
                                                                            ' and F3 takes its other value. Example: first row
                                                                            ' [3, 7, 10, 11, 4, 6], second row [7, 4, 11, 10, 3,
                                                                            ' 9], table-20 row starting at 4. This gives F4 = 6
                                                                            ' and F3 = 9.
                                                                            If vK2 = 0 Then
                                                                                If vY4 = vA1 Then
                                                                                    F3 = vY5
                                                                                    vK2 = 1
                                                                                End If
                                                                            End If
                                                                            If vK2 = 0 Then
                                                                                If vY5 = vA1 Then
                                                                                    F3 = vY4
                                                                                    vK2 = 1
                                                                                End If
                                                                            End If
                                                                            If vK2 = 1 Then
                                                                                If f2.fAdvantage_prize_4Z(F3) = False Then
                                                                                    ' Only after F4 and F3 both give False from
                                                                                    ' f2.fAdvantage_prize_4Z is vX8 tested with
                                                                                    ' fCourseIsResolved_2. In the example above,
                                                                                    ' vPozicIgrok would become 7.
                                                                                    If f2.fCourseIsResolved_2(vX8, 2) Then
                                                                                        vPozicIgrok = vX8
                                                                                        ' The first success in loop order (I, J, L, K) ends
                                                                                        ' the call; vFlag3 is only set to 1, never reset.
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next K
                                                End If
                                            End If
                                    End Select
                                Next L
                            End If
                    End Select
                Next J
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Runs without checking Protivnik. Starting at vA1, it needs a table-30 row and a table-31 row
    ''' for vA1, then follows one of three branches of the table-31 row through table 20, then table
    ''' 15, then table 20 again. On success vA1 itself is chosen.
    ''' </summary>
    Private Sub fProtection_14Z_14_12Z_Plus_12Z_24Z_Plus_12Z_12_Plus_12_34Z()
        Dim vK1, vA0 As Integer
        Dim I As Integer
        ' Outer scan of table 20: vA1 is column 0, and the row is used only if column 1 gives
        ' False from f2.fAdvantage_prize_4Z.
        For I = 0 To vNumPozicProtivnik20 - 1
            Dim vA1, vX0, vY0, vX3, vY3, vX3Z3, vY3Z3 As Integer
            vA1 = vPozicProtivnik20(I, 0)
            vX0 = vPozicProtivnik20(I, 1)
            vY0 = vPozicProtivnik20(I, 3)
            vX3Z3 = vPozicProtivnik20(I, 4)
            vY3Z3 = vPozicProtivnik20(I, 5)
            If f2.fAdvantage_prize_4Z(vX0) = False Then
                Dim L As Integer
                ' As in the first routine, table 30 only proves that vA1 is present. Each extra
                ' table-30 row with vA1 repeats the search below with the same outcome.
                For L = 0 To vNumPozicProtivnik30 - 1
                    Dim vA3 As Integer
                    vA3 = vPozicProtivnik30(L, 0)
                    Select Case vA3
                        Case vA1
                            Dim J As Integer
                            ' Table-31 rows starting at vA1 give three branches (columns 1, 2 and
                            ' 3: vY2, vX31, vY31) and a value vY4 (column 4) that a later table-15
                            ' row must not carry in its column 3.
                            For J = 0 To vNumPozicProtivnik31 - 1
                                Dim vA2 As Integer
                                vA2 = vPozicProtivnik31(J, 0)
                                Select Case vA2
                                    Case vA1
                                        Dim vX2, vY2, vX31, vY31, vX4, vY4, vF31 As Integer
                                        vX2 = vPozicProtivnik31(J, 0)
                                        vY2 = vPozicProtivnik31(J, 1)
                                        vX31 = vPozicProtivnik31(J, 2)
                                        vY31 = vPozicProtivnik31(J, 3)
                                        vY4 = vPozicProtivnik31(J, 4)
                                        If True Then
                                            Dim K As Integer
                                            ' A table-20 row whose column 0 is any one of the
                                            ' three branches, with column 1 passing the f2 check,
                                            ' selects that branch.
                                            For K = 0 To vNumPozicProtivnik20 - 1
                                                Dim vA4 As Integer
                                                vA4 = vPozicProtivnik20(K, 0)
                                                Select Case vA4
                                                    Case vY2, vX31, vY31
                                                        Dim vX11, vY11, vX31I, vY31I, vX4Z4, vY4Z4, vF4 As Integer
                                                        vX11 = vPozicProtivnik20(K, 0)
                                                        vY11 = vPozicProtivnik20(K, 1)
                                                        vX31I = vPozicProtivnik20(K, 3)
                                                        vY31I = vPozicProtivnik20(K, 4)
                                                        vF4 = vPozicProtivnik20(K, 5)
                                                        If f2.fAdvantage_prize_4Z(vY11) = False Then
                                                            Dim vA4II, vF0II, vB0, vK0 As Integer
                                                            ' The two branches not selected become vF0II and
                                                            ' vB0. For example, with branches (8, 9, 12) and a
                                                            ' table-20 row starting at 9, vF0II = 8 and vB0 =
                                                            ' 12. With repeated branch values, the earlier test
                                                            ' wins, and vK0 always reaches 1 because the Case
                                                            ' matched one of the three.
                                                            vK0 = 0
                                                            If vK0 = 0 Then
                                                                If vA4 = vY2 Then
                                                                    vF0II = vX31
                                                                    vB0 = vY31
                                                                    vK0 = 1
                                                                End If
                                                            End If
                                                            If vK0 = 0 Then
                                                                If vA4 = vX31 Then
                                                                    vF0II = vY2
                                                                    vB0 = vY31
                                                                    vK0 = 1
                                                                End If
                                                            End If
                                                            If vK0 = 0 Then
                                                                If vA4 = vY31 Then
                                                                    vF0II = vY2
                                                                    vB0 = vX31
                                                                    vK0 = 1
                                                                End If
                                                            End If
                                                            If vK0 = 1 Then
                                                                If True Then
                                                                    Dim vK1II As Integer
                                                                    ' Table-15 rows whose column 0 is either remaining
                                                                    ' branch. Their columns 1 and 2 lead to the last
                                                                    ' link, and column 3 is compared with vY4.
                                                                    For vK1II = 0 To vNumPozicProtivnik15 - 1
                                                                        Dim vA3II As Integer
                                                                        vA3II = vPozicProtivnik15(vK1II, 0)
                                                                        Select Case vA3II
                                                                            Case vF0II, vB0
                                                                                Dim vX3I, vY3I, vX3Z3I, vY3Z3I, vX4Z4I, vY4Z4I, vF31I As Integer
                                                                                vX3I = vPozicProtivnik15(vK1II, 0)
                                                                                vY3I = vPozicProtivnik15(vK1II, 1)
                                                                                vX3Z3I = vPozicProtivnik15(vK1II, 2)
                                                                                vY3Z3I = vPozicProtivnik15(vK1II, 6)
                                                                                vX4Z4I = vPozicProtivnik15(vK1II, 7)
                                                                                vY4Z4I = vPozicProtivnik15(vK1II, 3)
                                                                                ' The variable names do not follow the columns here.
                                                                                ' vY4Z4I holds column 3 and must differ from vY4;
                                                                                ' vY3Z3I and vX4Z4I hold columns 6 and 7 and must
                                                                                ' both give False from f2.fAdvantage_prize_4Z.
                                                                                If vY4Z4I <> vY4 And f2.fAdvantage_prize_4Z(vY3Z3I) = False And f2.fAdvantage_prize_4Z(vX4Z4I) = False Then
                                                                                    Dim vA3I1, vX0I, vY0I, vK0I As Integer
                                                                                    vK0I = 0
                                                                                    ' vX0I is whichever of vF0II and vB0 this table-15
                                                                                    ' row did not start from. Continuing the example, a
                                                                                    ' row starting at 12 gives vX0I = 8, and that value
                                                                                    ' must also pass the f2 check.
                                                                                    If vK0I = 0 Then
                                                                                        If vA3II = vF0II Then
                                                                                            vX0I = vB0
                                                                                            vK0I = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vK0I = 0 Then
                                                                                        If vA3II = vB0 Then
                                                                                            vX0I = vF0II
                                                                                            vK0I = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vK0I = 1 Then
                                                                                        If f2.fAdvantage_prize_4Z(vX0I) = False Then
                                                                                            Dim K1I As Integer
                                                                                            ' Final link: table-20 rows whose column 0 equals
                                                                                            ' column 1 or column 2 of the table-15 row, with
                                                                                            ' their own column 1 passing the f2 check.
                                                                                            For K1I = 0 To vNumPozicProtivnik20 - 1
                                                                                                Dim vA1I1 As Integer
                                                                                                vA1I1 = vPozicProtivnik20(K1I, 0)
                                                                                                Select Case vA1I1
                                                                                                    Case vY3I, vX3Z3I
                                                                                                        Dim vX1II, vY1II, vX3II, vY3II, vX3Z3II, vY3Z3II As Integer
                                                                                                        vX1II = vPozicProtivnik20(K1I, 0)
                                                                                                        vY1II = vPozicProtivnik20(K1I, 1)
                                                                                                        vX3II = vPozicProtivnik20(K1I, 3)
                                                                                                        vY3II = vPozicProtivnik20(K1I, 4)
                                                                                                        vY3Z3II = vPozicProtivnik20(K1I, 5)
                                                                                                        If f2.fAdvantage_prize_4Z(vY1II) = False Then
                                                                                                            Dim vA1IA0I, vF0, vB0I, vK0I2I As Integer
                                                                                                            vK0I2I = 0
                                                                                                            ' vF0 is the other of the table-15 row's column-1/2
                                                                                                            ' pair. It is the last value that must give False
                                                                                                            ' from f2.fAdvantage_prize_4Z before vA1 is offered
                                                                                                            ' to fCourseIsResolved_2.
                                                                                                            If vK0I2I = 0 Then
                                                                                                                If vA1I1 = vY3I Then
                                                                                                                    vF0 = vX3Z3I
                                                                                                                    vK0I2I = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vK0I2I = 0 Then
                                                                                                                If vA1I1 = vX3Z3I Then
                                                                                                                    vF0 = vY3I
                                                                                                                    vK0I2I = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If vK0I2I = 1 Then
                                                                                                                If f2.fAdvantage_prize_4Z(vF0) = False Then
                                                                                                                    ' As in the first routine, vA1 from the outermost
                                                                                                                    ' row is stored, and the first accepted chain in
                                                                                                                    ' loop order (I, L, J, K, vK1II, K1I) ends the call
                                                                                                                    ' with vFlag3 set to 1.
                                                                                                                    If f2.fCourseIsResolved_2(vA1, 2) Then
                                                                                                                        vPozicIgrok = vA1
                                                                                                                        vFlag3 = 1
                                                                                                                        Exit Sub
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                End Select
                                                                                            Next K1I
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next vK1II
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next K
                                        End If
                                End Select
                            Next J
                    End Select
                Next L
            End If
        Next I
    End Sub

End Class
