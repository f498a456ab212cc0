' Runs a four-part pass that cross-matches rows of the per-side position tables and marks chosen
' cells through fMass57, and also supplies fMass46_Mass47, which appends one record to the
' per-side 46 and 47 lists. Each part is written twice: once over the Igrok tables with side code
' 2, and once over the Protivnik tables with side code 1. The same codes choose which lists
' fMass46_Mass47 fills. Where the Igrok copy needs fNotToLoseAdvantage True or fAdvantage_loss_2
' False, the Protivnik copy needs fAdvantage_prize or fAdvantage_prize_4Z_2 False. fFineTuning3
' writes nothing to the tables directly, so the tables and counts must be filled before it is
' called.
Partial Public Class myPriv1

#Region "MATRIX/system operations with data massives (for 2/4 rows,posities)"

    'Fine tuning-3
    Private Sub fFineTuning3()

        Dim i As Integer
        Dim j As Integer

        Dim vPos1 As Integer
        Dim vPos2 As Integer
        Dim vPos3 As Integer

        Dim vPos11 As Integer
        Dim vPos12 As Integer

        Dim vPos21_1 As Integer
        Dim vPos21_2 As Integer

        Dim vPos101 As Integer
        Dim vPos102 As Integer
        Dim vPos103 As Integer
        Dim vPos104 As Integer
        Dim vPos105 As Integer
        Dim vPos106 As Integer
        Dim vPos107 As Integer
        Dim vPos108 As Integer
        Dim vPos109 As Integer
        Dim vPos110 As Integer

        ' Receive the cells of the matched row other than the shared one. In the three-cell part
        ' they feed the fAdvantage_loss_2 and fAdvantage_prize_4Z_2 tests.
        Dim vKupolKod As Integer
        Dim vKupolKod2 As Integer

        ' Holds the result of each Select Case membership test and is reused across all parts.
        Dim vPosit As Boolean

        Dim vWork1 As Integer

        'Line 2 case.For situations as [3 X X x x 4]
        '...in both cases with z/cage 4 plus 4 -> fine tuning.
        For i = 0 To vNumPozicIgrok24 - 1

            vPos1 = vPozicIgrok24(i, 1)
            vPos11 = vPozicIgrok24(i, 4)
            vPos12 = vPozicIgrok24(i, 5)

            vPos2 = vPozicIgrok24(i, 2)
            vPos3 = vPozicIgrok24(i, 3)
            
            ' Column 0 of row i is the shared cell that row j must contain, and columns 2 and 3
            ' are its pair. VB reads each For bound once when the loop starts, so with a zero
            ' count the body is skipped.
            vPos21_1 = vPozicIgrok24(i, 0)
            ' Every row j is tried, including j = i. Pairing a row with itself never marks
            ' anything, because the later test vPozicIgrok24(i, 2) <> vPozicIgrok24(j, 2) fails
            ' when i equals j.
            For j = 0 To vNumPozicIgrok24 - 1

                vPos101 = vPozicIgrok24(j, 4)
                vPos102 = vPozicIgrok24(j, 5)
                ' Row j qualifies when the shared cell appears in its column 4 or column 5.
                Select Case vPos21_1
                    Case vPos101, vPos102
                        vPosit = True
                    Case Else
                        vPosit = False
                End Select
                If vPosit = True Then

                    vPos21_2 = vPozicIgrok24(j, 4)
                    vPos103 = vPozicIgrok24(j, 5)

                    vPos104 = vPozicIgrok24(j, 1)
                    vPos105 = vPozicIgrok24(j, 2)
                    vPos106 = vPozicIgrok24(j, 3)
                    vPos107 = vPozicIgrok24(j, 0)
                    vPos108 = vPozicIgrok24(j, 6)
                    ' Rows whose columns 2 and 3 hold the same pair, in either order, fall into
                    ' the empty Then branch and are skipped.
                    If (vPos105 = vPos2 And vPos106 = vPos3) Or (vPos105 = vPos3 And vPos106 = vPos2) Then

                    Else

                        ' VB And does not short-circuit, so every f2 call in this chain runs even
                        ' after an earlier test is False. The chain needs: j's column 4 resolved
                        ' for side 2; the four column-2/3 values of i and j pairwise different;
                        ' fNotToLoseAdvantage True for i's shared cell against its column 2; and
                        ' then either Igrok "0" with fCheck_ClosingCagesPlugDagger False on the
                        ' shared cell, or Igrok "+" with j's column 6 equal to 0.
                        If f2.fCourseIsResolved(vPos101, 2) = True And vPozicIgrok24(i, 2) <> vPozicIgrok24(j, 2) And vPozicIgrok24(i, 2) <> vPozicIgrok24(j, 3) And vPozicIgrok24(i, 3) <> vPozicIgrok24(j, 2) And vPozicIgrok24(i, 3) <> vPozicIgrok24(j, 3) And _
                             f2.fNotToLoseAdvantage(vPos21_1, vPos2, -1, 0) = True And (((Igrok = "0") And f2.fCheck_ClosingCagesPlugDagger(vPos21_1) = False) Or ((Igrok = "+") And vPos108 = 0)) Then

                            ' vWork1 is a first-match flag. Whichever of j's columns 4 or 5 equals
                            ' the shared cell is matched, and vKupolKod takes the other one. Row j
                            ' already passed the Select test, so one branch always sets vWork1 to
                            ' 1.
                            vWork1 = 0

                            If vWork1 = 0 Then
                                If vPos21_1 = vPos101 Then
                                    vKupolKod = vPos102
                                    vWork1 = 1
                                End If
                            End If

                            If vWork1 = 0 Then
                                If vPos21_1 = vPos102 Then
                                    vKupolKod = vPos101
                                    vWork1 = 1
                                End If
                            End If

                            If vWork1 = 1 Then

                                ' The marks are crossed: the test on j's column 0 decides whether
                                ' column 1 is marked, and the test on column 1 decides column 0.
                                ' Example: i = [10, 11, 20, 21, 30, 31, 0] and j = [40, 41, 22,
                                ' 23, 10, 50, 0] match on 10 and give vKupolKod 50. They may then
                                ' call fMass57(41, 2) and fMass57(40, 2).
                                If f2.fNotToLoseAdvantage(vPos107, vPos2, -1, 0) = True Then fMass57(vPos104, 2)
                                If f2.fNotToLoseAdvantage(vPos104, vPos2, -1, 0) = True Then fMass57(vPos107, 2)
                            End If
                        End If
                    End If
                End If
            Next

        Next

        'For protivnik
        For i = 0 To vNumPozicProtivnik24 - 1

            ' Mirror of the loop above for the Protivnik tables, with side code 1. Where the Igrok
            ' copy needs fNotToLoseAdvantage to be True, this copy needs fAdvantage_prize to be
            ' False.
            vPos1 = vPozicProtivnik24(i, 1)
            vPos11 = vPozicProtivnik24(i, 4)
            vPos12 = vPozicProtivnik24(i, 5)

            vPos2 = vPozicProtivnik24(i, 2)
            vPos3 = vPozicProtivnik24(i, 3)

            vPos21_1 = vPozicProtivnik24(i, 0)
            
            For j = 0 To vNumPozicProtivnik24 - 1

                vPos101 = vPozicProtivnik24(j, 4)
                vPos102 = vPozicProtivnik24(j, 5)
                Select Case vPos21_1
                    Case vPos101, vPos102
                        vPosit = True
                    Case Else
                        vPosit = False
                End Select
                If vPosit = True Then

                    vPos21_2 = vPozicProtivnik24(j, 4)
                    vPos103 = vPozicProtivnik24(j, 5)

                    vPos104 = vPozicProtivnik24(j, 1)
                    vPos105 = vPozicProtivnik24(j, 2)
                    vPos106 = vPozicProtivnik24(j, 3)
                    vPos107 = vPozicProtivnik24(j, 0)
                    vPos108 = vPozicProtivnik24(j, 6)
                    If (vPos105 = vPos2 And vPos106 = vPos3) Or (vPos105 = vPos3 And vPos106 = vPos2) Then

                    Else

                        ' Same fully evaluated chain as the Igrok copy, except that the flag test
                        ' reads Protivnik instead of Igrok.
                        If f2.fCourseIsResolved(vPos101, 1) = True And vPozicProtivnik24(i, 2) <> vPozicProtivnik24(j, 2) And vPozicProtivnik24(i, 2) <> vPozicProtivnik24(j, 3) And vPozicProtivnik24(i, 3) <> vPozicProtivnik24(j, 2) And vPozicProtivnik24(i, 3) <> vPozicProtivnik24(j, 3) And _
         f2.fAdvantage_prize(vPos21_1, vPos2, -1, 0) = False And (((Protivnik = "0") And f2.fCheck_ClosingCagesPlugDagger(vPos21_1) = False) Or ((Protivnik = "+") And vPos108 = 0)) Then

                            vWork1 = 0

                            If vWork1 = 0 Then
                                If vPos21_1 = vPos101 Then
                                    vKupolKod = vPos102
                                    vWork1 = 1
                                End If
                            End If

                            If vWork1 = 0 Then
                                If vPos21_1 = vPos102 Then
                                    vKupolKod = vPos101
                                    vWork1 = 1
                                End If
                            End If

                            If vWork1 = 1 Then

                                ' Crossed marks again, with side code 1: the test on column 0
                                ' decides whether column 1 is marked, and the test on column 1
                                ' decides column 0.
                                If f2.fAdvantage_prize(vPos107, vPos2, -1, 0) = False Then fMass57(vPos104, 1)
                                If f2.fAdvantage_prize(vPos104, vPos2, -1, 0) = False Then fMass57(vPos107, 1)

                            End If
                        End If
                    End If
                End If
            Next

        Next

        'Line 2 case '1 X X x x 3' in front of 4-in 3-go rows, Case 2 [2 x x x 4 X]
        For i = 0 To vNumPozicIgrok27 - 1

            ' Each vPozicIgrok27 row gives three cells in columns 0 to 2. Its columns 3 and 4 are
            ' later compared with the pair in columns 2 and 3 of the matched vPozicIgrok24 row.
            vPos1 = vPozicIgrok27(i, 0)
            vPos11 = vPozicIgrok27(i, 1)
            vPos12 = vPozicIgrok27(i, 2)

            vPos2 = vPozicIgrok27(i, 3)

            For j = 0 To vNumPozicIgrok24 - 1

                vPos101 = vPozicIgrok24(j, 0)
                ' The two Case lines together form one three-way membership test: row j qualifies
                ' when its column 0 equals any of the three cells.
                Select Case vPos101
                    Case vPos1, vPos11
                        vPosit = True
                    Case vPos12
                        vPosit = True
                    Case Else
                        vPosit = False
                End Select
                If vPosit = True Then

                    vPos102 = vPozicIgrok24(j, 4)
                    vPos103 = vPozicIgrok24(j, 5)

                    vPos104 = vPozicIgrok24(j, 1)
                    vPos105 = vPozicIgrok24(j, 2)
                    vPos106 = vPozicIgrok24(j, 3)
                    vPos108 = vPozicIgrok24(j, 6)

                    ' First-match selection: vKupolKod and vKupolKod2 become the two cells other
                    ' than the matched one, kept in column order. Example: cells 5, 6 and 7, with
                    ' j's column 0 equal to 6, give vKupolKod 5 and vKupolKod2 7.
                    vWork1 = 0

                    If vWork1 = 0 Then
                        If vPos101 = vPos1 Then
                            vKupolKod = vPos11
                            vKupolKod2 = vPos12
                            vWork1 = 1
                        End If
                    End If

                    If vWork1 = 0 Then
                        If vPos101 = vPos11 Then
                            vKupolKod = vPos1
                            vKupolKod2 = vPos12
                            vWork1 = 1
                        End If
                    End If

                    If vWork1 = 0 Then
                        If vPos101 = vPos12 Then
                            vKupolKod = vPos1
                            vKupolKod2 = vPos11
                            vWork1 = 1
                        End If
                    End If

                    If vWork1 = 1 Then
                        'in case with open Casual plug for 4-in its row
                        If (vPos102 <> vPos1 And vPos103 <> vPos1) And (vPos102 <> vPos11 And vPos103 <> vPos11) And (vPos102 <> vPos12 And vPos103 <> vPos12) And _
                             ((f2.fAdvantage_loss_2(vKupolKod) = False And f2.fAdvantage_loss_2(vKupolKod2) = False)) And _
                            f2.fCourseIsResolved(vPos101, 2) = True And vPozicIgrok27(i, 3) <> vPozicIgrok24(j, 2) And vPozicIgrok27(i, 3) <> vPozicIgrok24(j, 3) And vPozicIgrok27(i, 4) <> vPozicIgrok24(j, 2) And vPozicIgrok27(i, 4) <> vPozicIgrok24(j, 3) And _
                             (f2.fNotToLoseAdvantage(vPos102, vPos105, -1, 7)) And _
                             (f2.fNotToLoseAdvantage(vPos103, vPos105, -1, 7)) And _
                            (f2.fNotToLoseAdvantage(vPos104, vPos105, -1, 7) Or f2.fCheck_Mass29(vPos101, 2, vPos104)) And _
                             ((Igrok = "0") Or ((Igrok = "+") And vPos108 = 0)) Then

                            ' The three Ifs are independent, not ElseIf, so a row that repeats a
                            ' cell can fire more than one block. Each block marks the two cells
                            ' other than the matched one, each only after its own
                            ' fCourseIsResolved check for side 2.
                            If vPos101 = vPos1 Then

                                If f2.fCourseIsResolved(vPos11, 2) = True Then fMass57(vPos11, 2)
                                If f2.fCourseIsResolved(vPos12, 2) = True Then fMass57(vPos12, 2)
                            End If

                            If vPos101 = vPos11 Then

                                If f2.fCourseIsResolved(vPos1, 2) = True Then fMass57(vPos1, 2)
                                If f2.fCourseIsResolved(vPos12, 2) = True Then fMass57(vPos12, 2)
                            End If

                            If vPos101 = vPos12 Then

                                If f2.fCourseIsResolved(vPos1, 2) = True Then fMass57(vPos1, 2)
                                If f2.fCourseIsResolved(vPos11, 2) = True Then fMass57(vPos11, 2)
                            End If
                        End If
                    End If
                End If
            Next
        Next

        'For protivnik
        For i = 0 To vNumPozicProtivnik27 - 1

            ' Mirror for the Protivnik tables with side code 1. fAdvantage_prize_4Z_2 False
            ' replaces fAdvantage_loss_2 False, and fAdvantage_prize False replaces
            ' fNotToLoseAdvantage True.
            vPos1 = vPozicProtivnik27(i, 0)
            vPos11 = vPozicProtivnik27(i, 1)
            vPos12 = vPozicProtivnik27(i, 2)

            vPos2 = vPozicProtivnik27(i, 3)

            For j = 0 To vNumPozicProtivnik24 - 1

                vPos101 = vPozicProtivnik24(j, 0)
                Select Case vPos101
                    Case vPos1, vPos11
                        vPosit = True
                    Case vPos12
                        vPosit = True
                    Case Else
                        vPosit = False
                End Select
                If vPosit = True Then

                    vPos102 = vPozicProtivnik24(j, 4)
                    vPos103 = vPozicProtivnik24(j, 5)

                    vPos104 = vPozicProtivnik24(j, 1)
                    vPos105 = vPozicProtivnik24(j, 2)
                    vPos106 = vPozicProtivnik24(j, 3)
                    vPos108 = vPozicProtivnik24(j, 6)

                    vWork1 = 0

                    If vWork1 = 0 Then
                        If vPos101 = vPos1 Then
                            vKupolKod = vPos11
                            vKupolKod2 = vPos12
                            vWork1 = 1
                        End If
                    End If

                    If vWork1 = 0 Then
                        If vPos101 = vPos11 Then
                            vKupolKod = vPos1
                            vKupolKod2 = vPos12
                            vWork1 = 1
                        End If
                    End If

                    If vWork1 = 0 Then
                        If vPos101 = vPos12 Then
                            vKupolKod = vPos1
                            vKupolKod2 = vPos11
                            vWork1 = 1
                        End If
                    End If

                    If vWork1 = 1 Then
                        'in case with open Casual plug for 4-in its row
                        If (vPos102 <> vPos1 And vPos103 <> vPos1) And (vPos102 <> vPos11 And vPos103 <> vPos11) And (vPos102 <> vPos12 And vPos103 <> vPos12) And _
                             ((f2.fAdvantage_prize_4Z_2(vKupolKod) = False And f2.fAdvantage_prize_4Z_2(vKupolKod2) = False)) And _
f2.fCourseIsResolved(vPos101, 1) = True And vPozicProtivnik27(i, 3) <> vPozicProtivnik24(j, 2) And vPozicProtivnik27(i, 3) <> vPozicProtivnik24(j, 3) And vPozicProtivnik27(i, 4) <> vPozicProtivnik24(j, 2) And vPozicProtivnik27(i, 4) <> vPozicProtivnik24(j, 3) And _
         f2.fAdvantage_prize(vPos102, vPos105, -1, 7) = False And _
        f2.fAdvantage_prize(vPos103, vPos105, -1, 7) = False And _
        (f2.fAdvantage_prize(vPos104, vPos105, -1, 7) = False Or f2.fCheck_Mass29(vPos101, 1, vPos104)) And _
         ((Protivnik = "0") Or ((Protivnik = "+") And vPos108 = 0)) Then

                            ' Same independent marking as the Igrok copy, with side code 1.
                            If vPos101 = vPos1 Then

                                If f2.fCourseIsResolved(vPos11, 1) = True Then fMass57(vPos11, 1)
                                If f2.fCourseIsResolved(vPos12, 1) = True Then fMass57(vPos12, 1)
                            End If

                            If vPos101 = vPos11 Then

                                If f2.fCourseIsResolved(vPos1, 1) = True Then fMass57(vPos1, 1)
                                If f2.fCourseIsResolved(vPos12, 1) = True Then fMass57(vPos12, 1)
                            End If

                            If vPos101 = vPos12 Then

                                If f2.fCourseIsResolved(vPos1, 1) = True Then fMass57(vPos1, 1)
                                If f2.fCourseIsResolved(vPos11, 1) = True Then fMass57(vPos11, 1)
                            End If

                        End If
                    End If
                End If
            Next
        Next

        'Line 2 for [1 x x 4] x 3 case
        For i = 0 To vNumPozicIgrok20 - 1

            ' Column 0 of each vPozicIgrok20 row is the key to match. Column 1 is the cell given
            ' to fCheck_4Z and fAdvantage_loss_2. Columns 3 to 5 must all differ from column 3 of
            ' the matched vPozicIgrok15 row.
            vPos1 = vPozicIgrok20(i, 0)
            vPos11 = vPozicIgrok20(i, 1)
            
            ' vPosit is forced to True, so the If below always runs. The inner loop then reuses
            ' vPosit for its own match test, which cannot change this If because it has already
            ' been evaluated.
            vPosit = True
            If vPosit = True Then

                For j = 0 To vNumPozicIgrok15 - 1

                    vPos101 = vPozicIgrok15(j, 0)
                    ' Only vPozicIgrok15 rows whose column 0 equals the key go on to the tests.
                    Select Case vPos101
                        Case vPos1
                            vPosit = True
                        Case Else
                            vPosit = False
                    End Select
                    If vPosit = True Then

                        vPos102 = vPozicIgrok15(j, 0)
                        vPos103 = vPozicIgrok15(j, 1)
                        vPos104 = vPozicIgrok15(j, 2)
                        vPos105 = vPozicIgrok15(j, 6)
                        vPos106 = vPozicIgrok15(j, 7)
                        vPos107 = vPozicIgrok15(j, 3)
                        vPos108 = vPozicIgrok15(j, 4)
                        vPos109 = vPozicIgrok15(j, 5)

                        vPos110 = vPozicIgrok15(j, 8)
                        ' Requires the key to be resolved for side 2, and column 3 of the
                        ' vPozicIgrok15 row to differ from columns 3, 4 and 5 of the vPozicIgrok20
                        ' row. It also requires fAdvantage_loss_2 False on columns 4 and 5, and
                        ' the usual Igrok flag rule, with column 8 in place of column 6.
                        If f2.fCourseIsResolved(vPos101, 2) = True And vPozicIgrok15(j, 3) <> vPozicIgrok20(i, 3) And vPozicIgrok15(j, 3) <> vPozicIgrok20(i, 4) And vPozicIgrok15(j, 3) <> vPozicIgrok20(i, 5) And _
                             f2.fAdvantage_loss_2(vPos108) = False And f2.fAdvantage_loss_2(vPos109) = False _
                            And ((Igrok = "0") Or ((Igrok = "+") And vPos110 = 0)) Then

                            vPosit = True
                            If vPosit = True Then

                                ' Column 2 is marked first, then column 1. Each needs its own
                                ' fCourseIsResolved, plus either fCheck_4Z against the key row's
                                ' column-1 cell or no fAdvantage_loss_2 on that cell.
                                If f2.fCourseIsResolved(vPos104, 2) = True And (f2.fCheck_4Z(vPos104, vPos11) = True Or f2.fAdvantage_loss_2(vPos11) = False) Then fMass57(vPos104, 2)
                            End If

                            vPosit = True
                            If vPosit = True Then

                                If f2.fCourseIsResolved(vPos103, 2) = True And (f2.fCheck_4Z(vPos103, vPos11) = True Or f2.fAdvantage_loss_2(vPos11) = False) Then fMass57(vPos103, 2)
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' Protivnik mirror of the loop above with side code 1. fAdvantage_prize_4Z_2 False
        ' replaces fAdvantage_loss_2 False, and fCheck_4ZIgrok replaces fCheck_4Z.
        For i = 0 To vNumPozicProtivnik20 - 1

             vPos1 = vPozicProtivnik20(i, 0)
            vPos11 = vPozicProtivnik20(i, 1)
           
            vPosit = True
            If vPosit = True Then

                For j = 0 To vNumPozicProtivnik15 - 1

                    vPos101 = vPozicProtivnik15(j, 0)
                    Select Case vPos101
               Case vPos1
                            vPosit = True
                        Case Else
                            vPosit = False
                    End Select
                    If vPosit = True Then

                        vPos102 = vPozicProtivnik15(j, 0)
                        vPos103 = vPozicProtivnik15(j, 1)
                        vPos104 = vPozicProtivnik15(j, 2)
                        vPos105 = vPozicProtivnik15(j, 6)
                        vPos106 = vPozicProtivnik15(j, 7)
                        vPos107 = vPozicProtivnik15(j, 3)
                        vPos108 = vPozicProtivnik15(j, 4)
                        vPos109 = vPozicProtivnik15(j, 5)

                        vPos110 = vPozicProtivnik15(j, 8)
                        If f2.fCourseIsResolved(vPos101, 1) = True And vPozicProtivnik15(j, 3) <> vPozicProtivnik20(i, 3) And vPozicProtivnik15(j, 3) <> vPozicProtivnik20(i, 4) And vPozicProtivnik15(j, 3) <> vPozicProtivnik20(i, 5) And _
                             f2.fAdvantage_prize_4Z_2(vPos108) = False And f2.fAdvantage_prize_4Z_2(vPos109) = False _
                            And ((Protivnik = "0") Or ((Protivnik = "+") And vPos110 = 0)) Then

                            vPosit = True
                            If vPosit = True Then

                                ' Same order as the Igrok copy: column 2 is marked before column
                                ' 1, each after its own side-1 fCourseIsResolved check.
                                If f2.fCourseIsResolved(vPos104, 1) = True And (f2.fCheck_4ZIgrok(vPos104, vPos11) = True Or f2.fAdvantage_prize_4Z_2(vPos11) = False) Then fMass57(vPos104, 1)
                            End If

                            vPosit = True
                            If vPosit = True Then

                                If f2.fCourseIsResolved(vPos103, 1) = True And (f2.fCheck_4ZIgrok(vPos103, vPos11) = True Or f2.fAdvantage_prize_4Z_2(vPos11) = False) Then fMass57(vPos103, 1)
                            End If
                        End If
                    End If
                Next
            End If
        Next

    End Sub

    'Mass 46,47 ins new values
    Private Sub fMass46_Mass47(ByVal vPos1 As Integer, ByVal n As Integer, ByVal vPos2 As Integer, ByVal vPos3 As Integer, ByVal vPos4 As Integer, ByVal vPos5 As Integer, ByVal vPos6 As Integer, ByVal vPos7 As Integer, ByVal vPos8 As Integer)

        ' Both count guards run whatever n is. Once either side's 46 count passes BLOCK_SIZE5, no
        ' record is appended for either side. A negative vPos1 is also rejected before anything is
        ' written.
        If vNumPozicIgrok46 > BLOCK_SIZE5 Then Exit Sub
        If vNumPozicProtivnik46 > BLOCK_SIZE5 Then Exit Sub
        If vPos1 < 0 Then Exit Sub

        'if casual
        If vPos1 = 49 Then
            v1 = v1
        End If

        ' Side code 2 appends vPos1 to vPozicIgrok46, and the eight values vPos1 to vPos8 to
        ' columns 0 to 7 of a new vPozicIgrok47 row. n sits between vPos1 and vPos2 in the
        ' parameter list, so callers must keep that order.
        If n = 2 Then

            vPozicIgrok46(vNumPozicIgrok46) = vPos1
            ' Each count is advanced right after its write, so it always names the next free slot.
            ' The 46 and 47 counts of a side rise together and stay in step if they started equal.
            vNumPozicIgrok46 = vNumPozicIgrok46 + 1

            vPozicIgrok47(vNumPozicIgrok47, 0) = vPos1
            vPozicIgrok47(vNumPozicIgrok47, 1) = vPos2
            vPozicIgrok47(vNumPozicIgrok47, 2) = vPos3
            vPozicIgrok47(vNumPozicIgrok47, 3) = vPos4
            vPozicIgrok47(vNumPozicIgrok47, 4) = vPos5
            vPozicIgrok47(vNumPozicIgrok47, 5) = vPos6
            vPozicIgrok47(vNumPozicIgrok47, 6) = vPos7
            vPozicIgrok47(vNumPozicIgrok47, 7) = vPos8
            vNumPozicIgrok47 = vNumPozicIgrok47 + 1

        End If

        ' Side code 1 fills the Protivnik lists the same way. Any n other than 1 or 2 passes the
        ' guards but appends nothing.
        If n = 1 Then

            vPozicProtivnik46(vNumPozicProtivnik46) = vPos1
            vNumPozicProtivnik46 = vNumPozicProtivnik46 + 1

            vPozicProtivnik47(vNumPozicProtivnik47, 0) = vPos1
            vPozicProtivnik47(vNumPozicProtivnik47, 1) = vPos2
            vPozicProtivnik47(vNumPozicProtivnik47, 2) = vPos3
            vPozicProtivnik47(vNumPozicProtivnik47, 3) = vPos4
            vPozicProtivnik47(vNumPozicProtivnik47, 4) = vPos5
            vPozicProtivnik47(vNumPozicProtivnik47, 5) = vPos6
            vPozicProtivnik47(vNumPozicProtivnik47, 6) = vPos7
            vPozicProtivnik47(vNumPozicProtivnik47, 7) = vPos8
            vNumPozicProtivnik47 = vNumPozicProtivnik47 + 1

        End If
    End Sub

#End Region

End Class
