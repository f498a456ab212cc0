' Searches the shared position tables (the vPozicIgrok and vPozicProtivnik arrays, each paired
' with a vNumPoziс count) for one position to pick, using nested loops that match rows across
' tables by shared position values and then filter them with f2 calls. On the first success a
' method writes the pick to vPozicIgrok, sets vFlag3 to 1 and returns at once; on failure nothing
' is written, so vPozicIgrok and vFlag3 must be reset and read by the caller. Methods taking n
' read the Igrok tables when n is 2 and the Protivnik tables when n is 1, and any other n does
' nothing. The tables and counts must be filled before these searches run; fMass57 is the only
' code here that appends to a table. Loop counters vvi and vvj and scratch fields such as vPos1
' and vCountS are shared and are overwritten by these calls.
Partial Public Class myPriv1

    ''' <summary>
    ''' For each vPozicIgrok27 row of three positions, finds two distinct vPozicProtivnik1 values
    ''' among them, then looks for a vPozicIgrok34 row starting at either of those two values that
    ''' passes three f2 checks; the first such column 0 value becomes the pick.
    ''' </summary>
    Private Sub f3Z_Igrok_BB_Protivnik_3_Igrok()
        Dim vIgrok26, vPos4, vPos5 As Integer
        Dim vProtivnik1, vCycle_2_1 As Integer
        ' vPos1 to vPos3 and the loop counters are not declared here, so these loops overwrite
        ' values shared across the class.
        For vvi = 0 To vNumPozicIgrok27 - 1
            vPos1 = vPozicIgrok27(vvi, 0)
            vPos2 = vPozicIgrok27(vvi, 1)
            vPos3 = vPozicIgrok27(vvi, 2)
            ' -1 marks an empty slot, so a vPozicProtivnik1 entry equal to -1 is always skipped by
            ' the test below.
            vCycle_2_1 = 0
            vCountS = 0
            vPos2_1 = -1
            vPos3_1 = -1
            For vvj = 0 To vNumPozicProtivnik1 - 1
                vPos1_1 = vPozicProtivnik1(vvj)
                ' Skipping values already found makes a repeated entry count once. Example: row
                ' (5, 9, 12) with vPozicProtivnik1 = [9, 3, 9, 12] counts 9, skips 3, skips the
                ' second 9, then counts 12, giving the pair 9 and 12.
                If vPos1_1 <> vPos2_1 And vPos1_1 <> vPos3_1 Then
                    Select Case vPos1_1
                        Case vPos1 : GoTo m_1x
                        Case vPos2 : GoTo m_1x
                        Case vPos3 : GoTo m_1x
                    End Select
                    GoTo m_2
m_1x:
                    vCountS = vCountS + 1
                    If vCountS = 1 Then vPos2_1 = vPos1_1
                    ' The second distinct match ends the scan and marks the row usable; rows with
                    ' fewer than two matches are skipped at m_3.
                    If vCountS = 2 Then
                        vPos3_1 = vPos1_1
                        vCycle_2_1 = 1
                        Exit For
                    End If
                End If
m_2:
            Next vvj
            If vCycle_2_1 = 0 Then GoTo m_3
            ' Only vPozicIgrok34 rows whose column 0 equals one of the two matched values are
            ' tested, in table order, so the earliest qualifying row wins.
            For vvj = 0 To vNumPozicIgrok34 - 1
                vPos1_1 = vPozicIgrok34(vvj, 0)
                Select Case vPos1_1
                    Case vPos2_1 : GoTo m_3x
                    Case vPos3_1 : GoTo m_3x
                End Select
                GoTo m_4
m_3x:
                vIgrok26 = vPozicIgrok34(vvj, 1)
                vProtivnik1 = vPozicIgrok34(vvj, 2)
                vPos4 = vPozicIgrok34(vvj, 3)
                vPos5 = vPozicIgrok34(vvj, 4)
                ' VB And does not short-circuit, so all three f2 calls run for every matching row,
                ' even when the first one already fails.
                If Not f2.fAdvantage_loss(vIgrok26) And Not f2.fAdvantage_loss(vProtivnik1) And f2.fNotToLoseAdvantage(vPos5, vPos4, -1, 0) Then
                    vPozicIgrok = vPos1_1
                    vFlag3 = 1
                    Exit Sub
                End If
m_4:
            Next vvj
m_3:
        Next vvi
    End Sub
    ''' <summary>
    ''' Picks column 0 of the first vPozicIgrok32 row that also starts a vPozicIgrok15 row whose
    ''' column 3 differs from both column 2 and column 3 of the vPozicIgrok32 row, provided
    ''' f2.fNotToLoseAdvantage accepts column 1.
    ''' </summary>
    Private Sub f33_K3_2_Without_advantage_loss()
        For vvi = 0 To vNumPozicIgrok32 - 1
            vPos1 = vPozicIgrok32(vvi, 0)
            vPos2 = vPozicIgrok32(vvi, 1)
            For vvj = 0 To vNumPozicIgrok15 - 1
                vPos1_1 = vPozicIgrok15(vvj, 0)
                Select Case vPos1_1
                    Case vPos1
                        ' The single-case Select above is an equality test between the two tables'
                        ' column 0 values; this line rejects rows that share their column 3 id
                        ' with either id column of the vPozicIgrok32 row.
                        If Not (vPozicIgrok32(vvi, 2) = vPozicIgrok15(vvj, 3)) And Not (vPozicIgrok32(vvi, 3) = vPozicIgrok15(vvj, 3)) Then
                            ' The arguments do not depend on vvj, so this call repeats with the
                            ' same inputs for every matching vPozicIgrok15 row until one returns
                            ' true.
                            If f2.fNotToLoseAdvantage(vPos2, -1, -1, 0) Then
                                vPozicIgrok = vPos1
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                End Select
            Next vvj
        Next vvi
    End Sub
    ''' <summary>
    ''' For each candidate row of table 26 whose column 2 is 1, 2 or 4, and each four-position row
    ''' of table 31, counts table 15 rows that start at the candidate and reach one of those four
    ''' positions through column 1 or 2. It picks the candidate once at least three such rows are
    ''' counted and one of them also touches table 2.
    ''' </summary>
    Private Sub fCombo2(ByVal n As Integer)
        Dim vi, vj, vj1, vj4, vPos1_1 As Integer
        Dim vIgrok26, vPos1_0, vPos2_0, vPos3_0 As Integer
        Dim vSum_1, vSum_1_2 As Integer
        Dim vSum_, vSum_1_1_1, vSum_1_2_2, vSum_1_3_3 As Integer
        Dim vSum_1_4_4, vP1, vP2, vPos4 As Integer, vZ7 As Boolean
        Dim vZ28 As Boolean
        If n = 2 Then
            For vi = 0 To vNumPozicIgrok26 - 1
                vIgrok26 = vPozicIgrok26(vi, 0)
                vPos2 = vPozicIgrok26(vi, 1)
                ' Rows whose column 2 is any value other than 1, 2 or 4 are never candidates.
                Select Case vPozicIgrok26(vi, 2)
                    Case 1, 2, 4
                        For vj = 0 To vNumPozicIgrok31 - 1
                            vPos1_0 = vPozicIgrok31(vj, 0)
                            vPos2_0 = vPozicIgrok31(vj, 1)
                            vPos3_0 = vPozicIgrok31(vj, 2)
                            vPos4 = vPozicIgrok31(vj, 3)
                            ' The count, the table 2 flag and the four id slots restart for each
                            ' table 31 row, so all three counted rows must match the same four
                            ' positions.
                            vSum_1 = 0
                            vSum_1_2 = 0
                            vSum_1_3_3 = -1
                            vSum_1_4_4 = -1
                            vSum_1_1_1 = -1
                            vSum_1_2_2 = -1
                            For vj1 = 0 To vNumPozicIgrok15 - 1
                                vPos1_1 = vPozicIgrok15(vj1, 0)
                                Select Case vPos1_1
                                    Case vIgrok26
                                        ' Table 15 rows whose column 3 id is already in a slot are
                                        ' skipped, so two rows sharing an id count once; -1 fills
                                        ' any slot not yet used.
                                        vZ7 = Not (vPozicIgrok15(vj1, 3) = vSum_1_3_3) And Not (vPozicIgrok15(vj1, 3) = vSum_1_4_4) And Not (vPozicIgrok15(vj1, 3) = vSum_1_1_1) And Not (vPozicIgrok15(vj1, 3) = vSum_1_2_2)
                                        If vZ7 Then
                                            vP1 = vPozicIgrok15(vj1, 1)
                                            vP2 = vPozicIgrok15(vj1, 2)
                                            vSum_ = 0
                                            If vSum_ = 0 Then
                                                ' vSum_ was just set to 0, so column 1 is always
                                                ' tested first; column 2 is tested only when column
                                                ' 1 did not count.
                                                Select Case vP1
                                                    Case vPos1_0 : GoTo m_2x
                                                    Case vPos2_0 : GoTo m_2x
                                                    Case vPos3_0 : GoTo m_2x
                                                    Case vPos4 : GoTo m_2x
                                                End Select
                                                GoTo m_3
m_2x:
                                                ' A hit on the candidate row's own column 1 value
                                                ' (vPos2) does not count. Example: with positions
                                                ' (3, 4, 5, 6) and vPos2 = 4, table 15 row (c, 4, 6,
                                                ' id) fails on column 1 but counts through column 2.
                                                vZ28 = Not (vPos2 = vP1)
                                                If vZ28 Then vSum_ = 1
                                            End If
m_3:
                                            If vSum_ = 0 Then
                                                Select Case vP2
                                                    Case vPos1_0 : GoTo m_4x
                                                    Case vPos2_0 : GoTo m_4x
                                                    Case vPos3_0 : GoTo m_4x
                                                    Case vPos4 : GoTo m_4x
                                                End Select
                                                GoTo m_5
m_4x:
                                                vZ28 = Not (vPos2 = vP2)
                                                If vZ28 Then vSum_ = 1
                                            End If
m_5:
                                            If vSum_ = 1 Then
                                                vSum_1 = vSum_1 + 1
                                                ' Ids fill the four slots in order; once all four
                                                ' hold ids, further counted rows still raise vSum_1
                                                ' but their ids are not recorded.
                                                If vSum_1_3_3 = -1 Then
                                                    vSum_1_3_3 = vPozicIgrok15(vj1, 3)
                                                ElseIf vSum_1_4_4 = -1 Then
                                                    vSum_1_4_4 = vPozicIgrok15(vj1, 3)
                                                ElseIf vSum_1_1_1 = -1 Then
                                                    vSum_1_1_1 = vPozicIgrok15(vj1, 3)
                                                ElseIf vSum_1_2_2 = -1 Then
                                                    vSum_1_2_2 = vPozicIgrok15(vj1, 3)
                                                End If
                                                ' The table 2 test runs only until it first
                                                ' succeeds, and it only looks at the column 1 and 2
                                                ' values of rows that were counted.
                                                If vSum_1_2 = 0 Then
                                                    For vj4 = 0 To vNumPozicIgrok2 - 1
                                                        vPos1_1 = vPozicIgrok2(vj4)
                                                        Select Case vPos1_1
                                                            Case vP1 : GoTo m_6x
                                                            Case vP2 : GoTo m_6x
                                                        End Select
                                                        GoTo m_6
m_6x:
                                                        vSum_1_2 = 1
                                                        Exit For
m_6:
                                                    Next vj4
                                                End If
                                            End If
                                            ' The check runs after every table 15 row that passes
                                            ' the id test, so the method returns on the third
                                            ' counted row when table 2 has already been touched.
                                            ' Example: counted rows (10, 3, 7, A), (10, 11, 4, B)
                                            ' and (10, 6, 2, C) against (3, 4, 5, 6) with 7 in
                                            ' table 2 pick 10.
                                            If vSum_1 >= 3 And vSum_1_2 = 1 Then
                                                vPozicIgrok = vIgrok26
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                End Select
                            Next vj1
                        Next vj
                End Select
            Next vi
        End If
        ' Same search on the Protivnik tables; the pick still goes to vPozicIgrok.
        If n = 1 Then
            For vi = 0 To vNumPozicProtivnik26 - 1
                vIgrok26 = vPozicProtivnik26(vi, 0)
                vPos2 = vPozicProtivnik26(vi, 1)
                Select Case vPozicProtivnik26(vi, 2)
                    Case 1, 2, 4
                        For vj = 0 To vNumPozicProtivnik31 - 1
                            vPos1_0 = vPozicProtivnik31(vj, 0)
                            vPos2_0 = vPozicProtivnik31(vj, 1)
                            vPos3_0 = vPozicProtivnik31(vj, 2)
                            vPos4 = vPozicProtivnik31(vj, 3)
                            vSum_1 = 0
                            vSum_1_2 = 0
                            vSum_1_3_3 = -1
                            vSum_1_4_4 = -1
                            vSum_1_1_1 = -1
                            vSum_1_2_2 = -1
                            For vj1 = 0 To vNumPozicProtivnik15 - 1
                                vPos1_1 = vPozicProtivnik15(vj1, 0)
                                Select Case vPos1_1
                                    Case vIgrok26
                                        vZ7 = Not (vPozicProtivnik15(vj1, 3) = vSum_1_3_3) And Not (vPozicProtivnik15(vj1, 3) = vSum_1_4_4) And Not (vPozicProtivnik15(vj1, 3) = vSum_1_1_1) And Not (vPozicProtivnik15(vj1, 3) = vSum_1_2_2)
                                        If vZ7 Then
                                            vP1 = vPozicProtivnik15(vj1, 1)
                                            vP2 = vPozicProtivnik15(vj1, 2)
                                            vSum_ = 0
                                            If vSum_ = 0 Then
                                                Select Case vP1
                                                    Case vPos1_0 : GoTo m_12x
                                                    Case vPos2_0 : GoTo m_12x
                                                    Case vPos3_0 : GoTo m_12x
                                                    Case vPos4 : GoTo m_12x
                                                End Select
                                                GoTo m_13
m_12x:
                                                vZ28 = Not (vPos2 = vP1)
                                                If vZ28 Then vSum_ = 1
                                            End If
m_13:
                                            If vSum_ = 0 Then
                                                Select Case vP2
                                                    Case vPos1_0 : GoTo m_14x
                                                    Case vPos2_0 : GoTo m_14x
                                                    Case vPos3_0 : GoTo m_14x
                                                    Case vPos4 : GoTo m_14x
                                                End Select
                                                GoTo m_15
m_14x:
                                                vZ28 = Not (vPos2 = vP2)
                                                If vZ28 Then vSum_ = 1
                                            End If
m_15:
                                            If vSum_ = 1 Then
                                                vSum_1 = vSum_1 + 1
                                                If vSum_1_3_3 = -1 Then
                                                    vSum_1_3_3 = vPozicProtivnik15(vj1, 3)
                                                ElseIf vSum_1_4_4 = -1 Then
                                                    vSum_1_4_4 = vPozicProtivnik15(vj1, 3)
                                                ElseIf vSum_1_1_1 = -1 Then
                                                    vSum_1_1_1 = vPozicProtivnik15(vj1, 3)
                                                ElseIf vSum_1_2_2 = -1 Then
                                                    vSum_1_2_2 = vPozicProtivnik15(vj1, 3)
                                                End If
                                                If vSum_1_2 = 0 Then
                                                    For vj4 = 0 To vNumPozicProtivnik2 - 1
                                                        vPos1_1 = vPozicProtivnik2(vj4)
                                                        Select Case vPos1_1
                                                            Case vP1 : GoTo m_16x
                                                            Case vP2 : GoTo m_16x
                                                        End Select
                                                        GoTo m_16
m_16x:
                                                        vSum_1_2 = 1
                                                        Exit For
m_16:
                                                    Next vj4
                                                End If
                                            End If
                                            If vSum_1 >= 3 And vSum_1_2 = 1 Then
                                                vPozicIgrok = vIgrok26
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                End Select
                            Next vj1
                        Next vj
                End Select
            Next vi
        End If
    End Sub
    ''' <summary>
    ''' Pairs each table 24 row with table 26 rows whose column 0 equals column 0 or column 1 of the
    ''' table 24 row, and picks that column 0 value when column 2 of the table 26 row is not 2 and
    ''' an f2 test on column 4 or column 5 against column 2 succeeds.
    ''' </summary>
    Private Sub f3_FineTuning_K3_Advantage_prize(ByVal n As Integer)
        ' These locals shadow the shared vPos fields inside this method, so the shared ones keep
        ' their values.
        Dim vPos1, vPos2, vPos3, vPos4, vPos5 As Integer
        Dim vZ29 As Boolean
        If n = 2 Then
            For vvi = 0 To vNumPozicIgrok24 - 1
                vPos1 = vPozicIgrok24(vvi, 0)
                vPos2 = vPozicIgrok24(vvi, 1)
                ' Columns 4 and 5 are the two values tested by f2 below, each paired with column
                ' 2.
                vPos3 = vPozicIgrok24(vvi, 4)
                vPos4 = vPozicIgrok24(vvi, 5)
                vPos5 = vPozicIgrok24(vvi, 2)
                For vvj = 0 To vNumPozicIgrok26 - 1
                    vPos1_1 = vPozicIgrok26(vvj, 0)
                    Select Case vPos1_1
                        Case vPos1 : GoTo m_1x
                        Case vPos2 : GoTo m_1x
                    End Select
                    GoTo m_2
m_1x:
                    ' And and Or do not short-circuit in VB, so both f2.fAdvantage_prize calls run
                    ' for every matching row even when column 2 is 2.
                    vZ29 = Not (vPozicIgrok26(vvj, 2) = 2) And (f2.fAdvantage_prize(vPos3, vPos5, -1, 0) Or f2.fAdvantage_prize(vPos4, vPos5, -1, 0))
                    If vZ29 Then
                        vPozicIgrok = vPos1_1
                        vFlag3 = 1
                        Exit Sub
                    End If
m_2:
                Next vvj
            Next vvi
        End If
        If n = 1 Then
            For vvi = 0 To vNumPozicProtivnik24 - 1
                vPos1 = vPozicProtivnik24(vvi, 0)
                vPos2 = vPozicProtivnik24(vvi, 1)
                vPos3 = vPozicProtivnik24(vvi, 4)
                vPos4 = vPozicProtivnik24(vvi, 5)
                vPos5 = vPozicProtivnik24(vvi, 2)
                For vvj = 0 To vNumPozicProtivnik26 - 1
                    vPos1_1 = vPozicProtivnik26(vvj, 0)
                    Select Case vPos1_1
                        Case vPos1 : GoTo m_1y
                        Case vPos2 : GoTo m_1y
                    End Select
                    GoTo m_2y
m_1y:
                    ' The Protivnik branch uses a different test: it succeeds when
                    ' f2.fNotToLoseAdvantage rejects column 4 or column 5 of the table 24 row.
                    vZ29 = Not (vPozicProtivnik26(vvj, 2) = 2) And (Not f2.fNotToLoseAdvantage(vPos3, vPos5, -1, 0) Or Not f2.fNotToLoseAdvantage(vPos4, vPos5, -1, 0))
                    If vZ29 Then
                        vPozicIgrok = vPos1_1
                        vFlag3 = 1
                        Exit Sub
                    End If
m_2y:
                Next vvj
            Next vvi
        End If
    End Sub
    ''' <summary>
    ''' For each table 15 row of three positions, looks for two table 24 rows starting at those
    ''' positions whose id columns differ from the table 15 id, and uses table 20 to turn column 4
    ''' or 5 of a table 24 row into the pick.
    ''' </summary>
    Private Sub f2_2_3_K3B(ByVal n As Integer)
        Dim vCycle_2_3 As Integer
        Dim vPos1_2, vPos2_2, vPos3_2 As Integer
        Dim vPos1_6, vPos2_6, vPos3_6, vPos4_6, vPos5_6 As Integer
        Dim vj, vj1, vj6 As Integer, vZ27 As Boolean
        If n = 2 Then
            For vj = 0 To vNumPozicIgrok15 - 1
                vPos1 = vPozicIgrok15(vj, 0)
                vPos2 = vPozicIgrok15(vj, 1)
                vPos3 = vPozicIgrok15(vj, 2)
                vCountS = 0
                vPos2_1 = -1
                vPos3_1 = -1
                ' -1 means no pick has been found yet for this table 15 row; only a value of 0 or
                ' more is accepted at the end.
                vCycle_2_3 = -1
                For vj1 = 0 To vNumPozicIgrok24 - 1
                    vPos1_1 = vPozicIgrok24(vj1, 0)
                    ' Only the first counted column 0 value is skipped, so the two counted table
                    ' 24 rows must start at different positions.
                    If vPos2_1 <> vPos1_1 Then
                        Select Case vPos1_1
                            Case vPos1 : GoTo m_1x
                            Case vPos2 : GoTo m_1x
                            Case vPos3 : GoTo m_1x
                        End Select
                        GoTo m_2
m_1x:
                        ' Both column 2 and column 3 of the table 24 row must differ from column 3
                        ' of the table 15 row.
                        vZ27 = Not (vPozicIgrok15(vj, 3) = vPozicIgrok24(vj1, 2)) And Not (vPozicIgrok15(vj, 3) = vPozicIgrok24(vj1, 3))
                        If vZ27 Then
                            ' The table 20 search runs for a counted row only while no pick
                            ' exists, so the pick can come from either of the two counted rows,
                            ' the earlier one first.
                            If vCycle_2_3 = -1 Then
                                vPos1_2 = vPozicIgrok24(vj1, 4)
                                vPos2_2 = vPozicIgrok24(vj1, 5)
                                vPos3_2 = vPozicIgrok24(vj1, 2)
                                For vj6 = 0 To vNumPozicIgrok20 - 1
                                    vPos1_6 = vPozicIgrok20(vj6, 0)
                                    vPos2_6 = vPozicIgrok20(vj6, 1)
                                    vPos3_6 = vPozicIgrok20(vj6, 3)
                                    vPos4_6 = vPozicIgrok20(vj6, 4)
                                    vPos5_6 = vPozicIgrok20(vj6, 5)
                                    ' A table 20 row is usable only when none of its columns 3, 4
                                    ' and 5 equals column 2 of the table 24 row.
                                    If vPos3_6 <> vPos3_2 And vPos4_6 <> vPos3_2 And vPos5_6 <> vPos3_2 Then
                                        ' Within one table 20 row, column 4 of the table 24 row is
                                        ' tried before column 5, and the first usable table 20 row
                                        ' whose column 0 equals either one fixes the pick.
                                        If vCycle_2_3 = -1 Then
                                            Select Case vPos1_6
                                                Case vPos1_2
                                                    vCycle_2_3 = vPos1_2
                                            End Select
                                        End If
                                        If vCycle_2_3 = -1 Then
                                            Select Case vPos1_6
                                                Case vPos2_2
                                                    vCycle_2_3 = vPos2_2
                                            End Select
                                        End If
                                    End If
                                Next vj6
                            End If
                            ' Counting happens whether or not table 20 gave a pick, and the second
                            ' counted row ends the scan.
                            vCountS = vCountS + 1
                            If vCountS = 1 Then vPos2_1 = vPos1_1
                            If vCountS = 2 Then
                                vPos3_1 = vPos1_1
                                Exit For
                            End If
                        End If
                    End If
m_2:
                Next vj1
                ' Both conditions must hold: two counted table 24 rows and a pick found through
                ' table 20; otherwise the next table 15 row is tried with all state reset.
                If vCountS = 2 And vCycle_2_3 >= 0 Then
                    vPozicIgrok = vCycle_2_3
                    vFlag3 = 1
                    Exit Sub
                End If
            Next vj
        End If
        ' Same search on the Protivnik tables, again writing the pick to vPozicIgrok.
        If n = 1 Then
            For vj = 0 To vNumPozicProtivnik15 - 1
                vPos1 = vPozicProtivnik15(vj, 0)
                vPos2 = vPozicProtivnik15(vj, 1)
                vPos3 = vPozicProtivnik15(vj, 2)
                vCountS = 0
                vPos2_1 = -1
                vPos3_1 = -1
                vCycle_2_3 = -1
                For vj1 = 0 To vNumPozicProtivnik24 - 1
                    vPos1_1 = vPozicProtivnik24(vj1, 0)
                    If vPos2_1 <> vPos1_1 Then
                        Select Case vPos1_1
                            Case vPos1 : GoTo m_1y
                            Case vPos2 : GoTo m_1y
                            Case vPos3 : GoTo m_1y
                        End Select
                        GoTo m_2y
m_1y:
                        vZ27 = Not (vPozicProtivnik15(vj, 3) = vPozicProtivnik24(vj1, 2)) And Not (vPozicProtivnik15(vj, 3) = vPozicProtivnik24(vj1, 3))
                        If vZ27 Then
                            If vCycle_2_3 = -1 Then
                                vPos1_2 = vPozicProtivnik24(vj1, 4)
                                vPos2_2 = vPozicProtivnik24(vj1, 5)
                                vPos3_2 = vPozicProtivnik24(vj1, 2)
                                For vj6 = 0 To vNumPozicProtivnik20 - 1
                                    vPos1_6 = vPozicProtivnik20(vj6, 0)
                                    vPos2_6 = vPozicProtivnik20(vj6, 1)
                                    vPos3_6 = vPozicProtivnik20(vj6, 3)
                                    vPos4_6 = vPozicProtivnik20(vj6, 4)
                                    vPos5_6 = vPozicProtivnik20(vj6, 5)
                                    If vPos3_6 <> vPos3_2 And vPos4_6 <> vPos3_2 And vPos5_6 <> vPos3_2 Then
                                        If vCycle_2_3 = -1 Then
                                            Select Case vPos1_6
                                                Case vPos1_2
                                                    vCycle_2_3 = vPos1_2
                                            End Select
                                        End If
                                        If vCycle_2_3 = -1 Then
                                            Select Case vPos1_6
                                                Case vPos2_2
                                                    vCycle_2_3 = vPos2_2
                                            End Select
                                        End If
                                    End If
                                Next vj6
                            End If
                            vCountS = vCountS + 1
                            If vCountS = 1 Then vPos2_1 = vPos1_1
                            If vCountS = 2 Then
                                vPos3_1 = vPos1_1
                                Exit For
                            End If
                        End If
                    End If
m_2y:
                Next vj1
                If vCountS = 2 And vCycle_2_3 >= 0 Then
                    vPozicIgrok = vCycle_2_3
                    vFlag3 = 1
                    Exit Sub
                End If
            Next vj
        End If
    End Sub
    ''' <summary>
    ''' Appends vPos1 to the Igrok 57 list when n is 2 or to the Protivnik 57 list when n is 1,
    ''' advancing that list's count.
    ''' </summary>
    Private Sub fMass57(ByVal vPos1 As Integer, ByVal n As Integer)
        ' Both counts are checked whatever n is, so a full Protivnik list also blocks Igrok
        ' appends. Appends are allowed while a count is at most BLOCK_SIZE5, so the last write can
        ' land at index BLOCK_SIZE5.
        If vNumPozicIgrok57 > BLOCK_SIZE5 Then Exit Sub
        If vNumPozicProtivnik57 > BLOCK_SIZE5 Then Exit Sub
        ' Negative values are dropped without any change to the lists.
        If vPos1 < 0 Then Exit Sub
        If n = 2 Then
            vPozicIgrok57(vNumPozicIgrok57) = vPos1
            vNumPozicIgrok57 = vNumPozicIgrok57 + 1
        End If
        If n = 1 Then
            vPozicProtivnik57(vNumPozicProtivnik57) = vPos1
            vNumPozicProtivnik57 = vNumPozicProtivnik57 + 1
        End If
    End Sub
End Class
