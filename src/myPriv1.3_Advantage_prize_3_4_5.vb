' Chooses a position by searching tables of myPriv1 that are filled elsewhere: the Igrok and
' Protivnik arrays with suffixes 15, 24 and 26, each paired with a vNumPozic row count. Each Sub
' walks its tables in nested loops and joins rows of different tables where their column-0
' positions are equal. The joined rows are filtered through f2 predicates and
' fCountSymbolsInRadius. On the first row set that passes, the Sub writes that position to
' vPozicIgrok, sets vFlag3 to 1 and returns at once. When nothing passes, both fields keep their
' previous values, so the tables and counts must be filled before any of these Subs runs.
Partial Public Class myPriv1

    ''' <summary>
    ''' Picks the column-0 position of an Igrok24 row when that row passes its own checks and an
    ''' Igrok15 row at the same position passes the column checks below. At least four Igrok symbols
    ''' must also lie within radius 2 of the Igrok24 column-1 position. Rows are tried in table
    ''' order and the first success wins.
    ''' </summary>
    Private Sub f3_Advantage_prize_5()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer, vL1 As Integer, vM1 As Integer, vN1 As Integer, vO1 As Integer, vP1 As Integer

        For vO1 = 0 To vNumPozicIgrok24 - 1
            vB1 = vPozicIgrok24(vO1, 1)
            vE1 = vPozicIgrok24(vO1, 4)
            vG1 = vPozicIgrok24(vO1, 5)
            vI1 = vPozicIgrok24(vO1, 2)
            vK1 = vPozicIgrok24(vO1, 3)
            vM1 = vPozicIgrok24(vO1, 0)
            ' VB's And does not short-circuit, so all four f2 calls run for every row even after
            ' one returns False. Columns 1, 4 and 5 are each checked with column 2 as the second
            ' argument.
            If f2.fCourseIsResolved(vM1, 2) And f2.fNotToLoseAdvantage(vB1, vI1, -1, 1) And f2.fNotToLoseAdvantage(vE1, vI1, -1, 1) And f2.fNotToLoseAdvantage(vG1, vI1, -1, 1) Then
                For vP1 = 0 To vNumPozicIgrok15 - 1
                    vC1 = vPozicIgrok15(vP1, 0)

                    ' A Select Case with a single Case acts as an equality join: only Igrok15 rows
                    ' whose column 0 equals the Igrok24 position vM1 go on.
                    Select Case (vC1)
                        Case vM1
                            vD1 = vPozicIgrok15(vP1, 0)
                            vF1 = vPozicIgrok15(vP1, 1)
                            vH1 = vPozicIgrok15(vP1, 2)
                            vJ1 = vPozicIgrok15(vP1, 6)
                            vL1 = vPozicIgrok15(vP1, 7)
                            vN1 = vPozicIgrok15(vP1, 3)
                            ' Igrok15 column 3 must differ from both column 2 and column 3 of the
                            ' Igrok24 row. Of Igrok15 columns 1 and 2 only one needs to pass,
                            ' while columns 6 and 7 must both pass.
                            If vN1 <> vI1 And vN1 <> vK1 And (f2.fNotToLoseAdvantage(vF1, -1, -1, 0) Or f2.fNotToLoseAdvantage(vH1, -1, -1, 0)) And f2.fNotToLoseAdvantage(vJ1, -1, -1, 0) And f2.fNotToLoseAdvantage(vL1, -1, -1, 0) Then
                                ' The count is centred on the Igrok24 column-1 position, not on
                                ' the chosen position vM1. A count of 3, for example, rejects this
                                ' pair and the scan moves to the next Igrok15 row.
                                vA1 = f2.fCountSymbolsInRadius(vB1, 2, Igrok)
                                If vA1 >= 4 Then
                                    ' Writing the position and the flag and then calling Exit Sub
                                    ' is the success step shared by every Sub here.
                                    vPozicIgrok = vM1
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                    End Select
                Next vP1
            End If
        Next vO1
    End Sub
    ''' <summary>
    ''' Joins each Protivnik24 row to the Igrok15 rows at the same position. It picks that position
    ''' when Igrok15 columns 1, 2, 6 and 7 all pass fNotToLoseAdvantage and at least two Igrok
    ''' symbols sit within radius 1 of the Igrok15 column-3 position. Unlike f3_Advantage_prize_5,
    ''' this Sub makes no fCourseIsResolved check.
    ''' </summary>
    Private Sub f2_Advantage_prize_2()

        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer, vL1 As Integer, vM1 As Integer, vN1 As Integer, vO1 As Integer, vP1 As Integer

        For vO1 = 0 To vNumPozicProtivnik24 - 1
            vB1 = vPozicProtivnik24(vO1, 1)
            vE1 = vPozicProtivnik24(vO1, 4)
            vG1 = vPozicProtivnik24(vO1, 5)
            vI1 = vPozicProtivnik24(vO1, 2)
            vK1 = vPozicProtivnik24(vO1, 3)
            vM1 = vPozicProtivnik24(vO1, 0)
            For vP1 = 0 To vNumPozicIgrok15 - 1
                vC1 = vPozicIgrok15(vP1, 0)

                Select Case (vC1)
                    Case vM1
                        vD1 = vPozicIgrok15(vP1, 0)
                        vF1 = vPozicIgrok15(vP1, 1)
                        vH1 = vPozicIgrok15(vP1, 2)
                        vJ1 = vPozicIgrok15(vP1, 6)
                        vL1 = vPozicIgrok15(vP1, 7)
                        vN1 = vPozicIgrok15(vP1, 3)

                        ' Columns 1 and 2 are both required here, where f3_Advantage_prize_5
                        ' accepts either one.
                        If f2.fNotToLoseAdvantage(vF1, -1, -1, 0) And f2.fNotToLoseAdvantage(vH1, -1, -1, 0) And f2.fNotToLoseAdvantage(vJ1, -1, -1, 0) And f2.fNotToLoseAdvantage(vL1, -1, -1, 0) Then
                            ' The radius is centred on Igrok15 column 3 (vN1), so the picked
                            ' position vM1 need not be the centre of the count.
                            vA1 = f2.fCountSymbolsInRadius(vN1, 1, Igrok)
                            If vA1 >= 2 Then
                                vPozicIgrok = vM1
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                End Select
            Next vP1
        Next vO1
    End Sub
    ''' <summary>
    ''' Chains four joins: a Protivnik24 row, an Igrok24 row at the same position vW1, the Igrok15
    ''' row whose position is that Igrok24 row's column 1, and Protivnik24 rows whose position is
    ''' the Igrok24 column 4 or 5. The first chain that passes picks vW1.
    ''' </summary>
    Private Sub f3_Overlapping_2()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer, vL1 As Integer, vM1 As Integer, vN1 As Integer, vO1 As Integer, vP1 As Integer
        Dim vQ1 As Integer, vR1 As Integer, vS1 As Integer, vT1 As Integer, vU1 As Integer, vV1 As Integer, vW1 As Integer, vX1 As Integer, vY1 As Integer
        Dim vZ1 As Integer
        Dim vA2 As Integer, vB2 As Integer, vC2 As Integer, vD2 As Integer
        For vA2 = 0 To vNumPozicProtivnik24 - 1
            vB1 = vPozicProtivnik24(vA2, 1)
            vG1 = vPozicProtivnik24(vA2, 4)
            vK1 = vPozicProtivnik24(vA2, 5)
            vO1 = vPozicProtivnik24(vA2, 2)
            vS1 = vPozicProtivnik24(vA2, 3)
            vW1 = vPozicProtivnik24(vA2, 0)
            For vB2 = 0 To vNumPozicIgrok24 - 1
                ' vPos1_1 is a class field used as scratch, and the inner loops overwrite it. The
                ' outer Select is not affected, because Select Case evaluates its test expression
                ' once on entry.
                vPos1_1 = vPozicIgrok24(vB2, 0)

                Select Case (vPos1_1)
                    Case vW1 '--------------------------------------
                        vC1 = vPozicIgrok24(vB2, 1)
                        vH1 = vPozicIgrok24(vB2, 4)
                        vL1 = vPozicIgrok24(vB2, 5)
                        vP1 = vPozicIgrok24(vB2, 2)
                        vT1 = vPozicIgrok24(vB2, 3)
                        vX1 = vPozicIgrok24(vB2, 0)

                        For vD2 = 0 To vNumPozicIgrok15 - 1
                            vPos1_1 = vPozicIgrok15(vD2, 0)

                            Select Case (vPos1_1)
                                Case vC1 '------------------------------------
                                    vD1 = vPozicIgrok15(vD2, 0)
                                    vI1 = vPozicIgrok15(vD2, 1)
                                    vM1 = vPozicIgrok15(vD2, 2)
                                    vQ1 = vPozicIgrok15(vD2, 6)
                                    vU1 = vPozicIgrok15(vD2, 7)
                                    vY1 = vPozicIgrok15(vD2, 3)
                                    For vC2 = 0 To vNumPozicProtivnik24 - 1
                                        vPos1_1 = vPozicProtivnik24(vC2, 0)

                                        Select Case (vPos1_1)
                                            ' One Case with two values matches a Protivnik24 row
                                            ' at either the Igrok24 column-4 or the column-5
                                            ' position.
                                            Case vH1, vL1 '----------------------------------------
                                                vE1 = vPozicProtivnik24(vC2, 1)
                                                vJ1 = vPozicProtivnik24(vC2, 4)
                                                vN1 = vPozicProtivnik24(vC2, 5)
                                                vR1 = vPozicProtivnik24(vC2, 2)
                                                vV1 = vPozicProtivnik24(vC2, 3)
                                                vZ1 = vPozicProtivnik24(vC2, 0)
                                                ' vA1 records whether Protivnik24 column 1 matches
                                                ' one of Igrok15 columns 1 and 2, and vF1 takes the
                                                ' other of the two. Example: Igrok15 columns 1 and 2
                                                ' hold 30 and 45 and Protivnik24 column 1 is 45, so
                                                ' the first test fails and the second sets vF1 to
                                                ' 30. When both Igrok15 columns hold the same value,
                                                ' the first test wins.
                                                vA1 = 0
                                                If vA1 = 0 Then
                                                    If vE1 = vI1 Then
                                                        vF1 = vM1
                                                        vA1 = 1
                                                    End If
                                                End If
                                                If vA1 = 0 Then
                                                    If vE1 = vM1 Then
                                                        vF1 = vI1
                                                        vA1 = 1
                                                    End If
                                                End If
                                                If vA1 = 1 Then
                                                    ' Neither Igrok24 position from columns 4 and 5 may
                                                    ' trigger fAdvantage_loss. Igrok15 columns 6 and 7
                                                    ' and the unmatched partner vF1 must all pass
                                                    ' fNotToLoseAdvantage.
                                                    If Not f2.fAdvantage_loss(vH1) And Not f2.fAdvantage_loss(vL1) And f2.fNotToLoseAdvantage(vQ1, -1, -1, 0) And f2.fNotToLoseAdvantage(vU1, -1, -1, 0) And f2.fNotToLoseAdvantage(vF1, -1, -1, 0) Then
                                                        vPozicIgrok = vW1
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If
                                                End If
                                            Case Else
                                        End Select
                                    Next vC2
                            End Select
                        Next vD2

                    Case Else
                End Select
            Next vB2
        Next vA2
    End Sub
    ''' <summary>
    ''' Looks for a position where two distinct Protivnik26 rows coincide and grades each pair by
    ''' the rows' column-2 codes in thirteen passes. It takes that position once the Protivnik24 row
    ''' there clears the checks. The pass number is the outermost loop, so every pair is tried under
    ''' pass 0 before any pair is tried under pass 1, and lower passes take precedence. The work
    ''' grows as 13 times the square of the row count.
    ''' </summary>
    Private Sub fProtection_Against_Double_FineTuning_Protivnik_3()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer, vL1 As Integer, vM1 As Integer, vN1 As Integer, vO1 As Integer, vP1 As Integer
        Dim vQ1 As Integer, vR1 As Integer, vS1 As Integer
        Dim vU1 As Integer, vV1 As Integer, vZ1 As Integer
        Dim vW1 As Integer

        ' With zero or fewer rows the inner loops would not run anyway; this exit skips the
        ' thirteen empty passes.
        If vNumPozicProtivnik26 <= 0 Then Exit Sub
        '--------------------------------------------------------------------
        For vU1 = 0 To 12
            For vQ1 = 0 To vNumPozicProtivnik26 - 1
                vB1 = vPozicProtivnik26(vQ1, 0)
                vE1 = vPozicProtivnik26(vQ1, 1)
                vH1 = vPozicProtivnik26(vQ1, 6)
                vK1 = vPozicProtivnik26(vQ1, 3)
                vO1 = vPozicProtivnik26(vQ1, 2)

                For vR1 = 0 To vNumPozicProtivnik26 - 1
                    vC1 = vPozicProtivnik26(vR1, 0)
                    vF1 = vPozicProtivnik26(vR1, 1)
                    vI1 = vPozicProtivnik26(vR1, 6)
                    vL1 = vPozicProtivnik26(vR1, 3)
                    vP1 = vPozicProtivnik26(vR1, 2)

                    ' Pairs are ordered, so both (Q, R) and (R, Q) are tried, and a pass can treat
                    ' the first row's code vO1 and the second row's code vP1 differently. The rows
                    ' must share column 0 and differ in column 1, unless the first row's code is
                    ' 11.
                    If vQ1 <> vR1 And vB1 = vC1 And (vE1 <> vF1 Or vO1 = 11) Then
                        ' vA1 is set when the codes fit the current pass. In the long single-line
                        ' test, And binds tighter than Or, so each vU1 group is a separate
                        ' alternative. Passes 1 to 3 take vO1 in C_F4 or C_F5 with vP1 equal to 4,
                        ' 2 or 1. Passes 4 and 5 take vO1 = 4 with vP1 equal to 2 or 1, and pass 6
                        ' takes 2 with 1. Passes 8 to 10 take 13 with C_F4 or C_F5, 4 or 2. Pass
                        ' 12 takes 11 with any other code. For example, vU1 = 4, vO1 = 4 and vP1 =
                        ' 2 set vA1.
                        vA1 = 0
                        '-------------------------------------------
                        If vB1 = 93 And vC1 = 93 And vU1 = 0 Then v1 = v1
                        '-------------------------------------------
                        If vU1 = 1 And (vO1 = C_F4 Or vO1 = C_F5) And vP1 = 4 Or vU1 = 2 And (vO1 = C_F4 Or vO1 = C_F5) And vP1 = 2 Or vU1 = 3 And (vO1 = C_F4 Or vO1 = C_F5) And vP1 = 1 Or vU1 = 4 And vO1 = 4 And vP1 = 2 Or vU1 = 5 And vO1 = 4 And vP1 = 1 Or vU1 = 6 And vO1 = 2 And vP1 = 1 Or vU1 = 8 And vO1 = 13 And (vP1 = C_F4 Or vP1 = C_F5) Or vU1 = 9 And vO1 = 13 And vP1 = 4 Or vU1 = 10 And vO1 = 13 And vP1 = 2 Or vU1 = 12 And vO1 = 11 And vP1 <> 11 Then vA1 = 1
                        ' Passes 0, 7 and 11 add a cross-check between the rows. Pass 0 needs both
                        ' codes in C_F4 or C_F5, with each row's column 3 differing from the other
                        ' row's column 1. Pass 7 needs both codes to be 1 and the column-6 values
                        ' to differ. Pass 11 needs codes 13 and 1, with the second row's column 6
                        ' unlike the first row's column 3.
                        If vU1 = 0 And (vO1 = C_F4 Or vO1 = C_F5) And (vP1 = C_F4 Or vP1 = C_F5) And vL1 <> vE1 And vK1 <> vF1 Then vA1 = 1
                        If vU1 = 7 And vO1 = 1 And vP1 = 1 And vI1 <> vH1 Then vA1 = 1
                        If vU1 = 11 And vO1 = 13 And vP1 = 1 And vI1 <> vK1 Then vA1 = 1
                        '----------------------------------------------------
                        If vA1 = 1 Then
                            ' Only a Protivnik24 row at the shared position vB1 is examined. If
                            ' there is none, the pair yields nothing and the loops continue.
                            For vW1 = 0 To vNumPozicProtivnik24 - 1
                                vPos1_1 = vPozicProtivnik24(vW1, 0)

                                Select Case (vPos1_1)
                                    Case vB1
                                        vD1 = vPozicProtivnik24(vW1, 1)
                                        vG1 = vPozicProtivnik24(vW1, 4)
                                        vJ1 = vPozicProtivnik24(vW1, 5)
                                        vM1 = vPozicProtivnik24(vW1, 2)
                                        vN1 = vPozicProtivnik24(vW1, 3)
                                        vS1 = vPozicProtivnik24(vW1, 0)

                                        ' fCourseIsResolved gets 1 in the Protivnik searches and 2
                                        ' in the Igrok ones. Because And binds tighter than Or, a
                                        ' Protivnik of "0" passes outright, while "+" also needs
                                        ' fCheck_DangerousCagesAtDagger to be False; any other
                                        ' value fails. Protivnik24 columns 1, 4 and 5 must all
                                        ' fail fAdvantage_prize_4Z.
                                        If f2.fCourseIsResolved(vB1, 1) And (Protivnik = "0" Or Protivnik = "+" And Not f2.fCheck_DangerousCagesAtDagger(vB1)) And Not f2.fAdvantage_prize_4Z(vD1) And Not f2.fAdvantage_prize_4Z(vG1) And Not f2.fAdvantage_prize_4Z(vJ1) Then
                                            ' The position comes from the Protivnik tables but is
                                            ' written to vPozicIgrok, the same result field the
                                            ' Igrok searches use.
                                            vPozicIgrok = vB1
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    Case Else
                                End Select
                            Next vW1
                        End If
                    End If
                Next vR1
            Next vQ1
        Next vU1
    End Sub
    ''' <summary>
    ''' Runs the same thirteen-pass pair search as
    ''' fProtection_Against_Double_FineTuning_Protivnik_3, over the Igrok26 and Igrok24 tables. Only
    ''' the final filter differs: it calls fCourseIsResolved with 2, tests the Igrok symbol and
    ''' applies fAdvantage_loss to Igrok24 columns 1, 4 and 5. An edit to the pass table must be
    ''' made in both Subs, or the two searches will grade pairs differently.
    ''' </summary>
    Private Sub f3_Course_Double_FineTuning()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer, vL1 As Integer, vM1 As Integer, vN1 As Integer, vO1 As Integer, vP1 As Integer
        Dim vQ1 As Integer, vR1 As Integer, vS1 As Integer
        Dim vU1 As Integer, vV1 As Integer, vZ1 As Integer
        Dim vW1 As Integer

        If vNumPozicIgrok26 <= 0 Then Exit Sub
        '--------------------------------------------------------------------
        For vU1 = 0 To 12
            For vQ1 = 0 To vNumPozicIgrok26 - 1
                vB1 = vPozicIgrok26(vQ1, 0)
                vE1 = vPozicIgrok26(vQ1, 1)
                vH1 = vPozicIgrok26(vQ1, 6)
                vK1 = vPozicIgrok26(vQ1, 3)
                vO1 = vPozicIgrok26(vQ1, 2)

                For vR1 = 0 To vNumPozicIgrok26 - 1
                    vC1 = vPozicIgrok26(vR1, 0)
                    vF1 = vPozicIgrok26(vR1, 1)
                    vI1 = vPozicIgrok26(vR1, 6)
                    vL1 = vPozicIgrok26(vR1, 3)
                    vP1 = vPozicIgrok26(vR1, 2)

                    If vQ1 <> vR1 And vB1 = vC1 And (vE1 <> vF1 Or vO1 = 11) Then
                        ' vA1 follows the same pass table as the Protivnik version, applied to the
                        ' codes in Igrok26 column 2.
                        vA1 = 0
                        '-------------------------------------------
                        If vB1 = 94 And vU1 = 7 Then v1 = v1
                        '-------------------------------------------
                        If vU1 = 1 And (vO1 = C_F4 Or vO1 = C_F5) And vP1 = 4 Or vU1 = 2 And (vO1 = C_F4 Or vO1 = C_F5) And vP1 = 2 Or vU1 = 3 And (vO1 = C_F4 Or vO1 = C_F5) And vP1 = 1 Or vU1 = 4 And vO1 = 4 And vP1 = 2 Or vU1 = 5 And vO1 = 4 And vP1 = 1 Or vU1 = 6 And vO1 = 2 And vP1 = 1 Or vU1 = 8 And vO1 = 13 And (vP1 = C_F4 Or vP1 = C_F5) Or vU1 = 9 And vO1 = 13 And vP1 = 4 Or vU1 = 10 And vO1 = 13 And vP1 = 2 Or vU1 = 12 And vO1 = 11 And vP1 <> 11 Then vA1 = 1
                        If vU1 = 0 And (vO1 = C_F4 Or vO1 = C_F5) And (vP1 = C_F4 Or vP1 = C_F5) And vL1 <> vE1 And vK1 <> vF1 Then vA1 = 1
                        If vU1 = 7 And vO1 = 1 And vP1 = 1 And vI1 <> vH1 Then vA1 = 1
                        If vU1 = 11 And vO1 = 13 And vP1 = 1 And vI1 <> vK1 Then vA1 = 1
                        '----------------------------------------------------
                        If vA1 = 1 Then
                            For vW1 = 0 To vNumPozicIgrok24 - 1
                                vPos1_1 = vPozicIgrok24(vW1, 0)

                                Select Case (vPos1_1)
                                    Case vB1
                                        vD1 = vPozicIgrok24(vW1, 1)
                                        vG1 = vPozicIgrok24(vW1, 4)
                                        vJ1 = vPozicIgrok24(vW1, 5)
                                        vM1 = vPozicIgrok24(vW1, 2)
                                        vN1 = vPozicIgrok24(vW1, 3)
                                        vS1 = vPozicIgrok24(vW1, 0)
                                        ' Igrok24 columns 1, 4 and 5 must all avoid
                                        ' fAdvantage_loss here, where the Protivnik version tests
                                        ' fAdvantage_prize_4Z instead.
                                        If f2.fCourseIsResolved(vB1, 2) And (Igrok = "0" Or Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vB1)) And Not f2.fAdvantage_loss(vD1) And Not f2.fAdvantage_loss(vG1) And Not f2.fAdvantage_loss(vJ1) Then
                                            vPozicIgrok = vB1
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    Case Else
                                End Select
                            Next vW1
                        End If
                    End If
                Next vR1
            Next vQ1
        Next vU1
    End Sub
    ''' <summary>
    ''' Scans Igrok24 rows and may pick the column-1 position vE1 rather than column 0. The row must
    ''' pass fCourseIsResolved, the symbol check and two fPosRoundPos tests linking vE1 to columns 2
    ''' and 3. Columns 4, 5 and 0 must also pass fNotToLoseAdvantage against column 2.
    ''' </summary>
    Private Sub f3_Advantage_prize_4()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer

        For vK1 = 0 To vNumPozicIgrok24 - 1
            vE1 = vPozicIgrok24(vK1, 1)
            vF1 = vPozicIgrok24(vK1, 4)
            vG1 = vPozicIgrok24(vK1, 5)
            vH1 = vPozicIgrok24(vK1, 2)
            vI1 = vPozicIgrok24(vK1, 3)
            vJ1 = vPozicIgrok24(vK1, 0)

            If f2.fCourseIsResolved(vE1, 2) And (Igrok = "0" Or Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vE1)) And f2.fPosRoundPos(vE1, vH1) And f2.fPosRoundPos(vE1, vI1) And f2.fNotToLoseAdvantage(vF1, vH1, -1, 1) And f2.fNotToLoseAdvantage(vG1, vH1, -1, 1) And f2.fNotToLoseAdvantage(vJ1, vH1, -1, 1) Then
                ' vA1 and vB1 count Protivnik symbols within radius 3 of the candidate vE1 and of
                ' the row's column-0 position vJ1. vC1 counts Igrok symbols within radius 1 of
                ' vE1.
                vA1 = f2.fCountSymbolsInRadius(vE1, 3, Protivnik)
                vB1 = f2.fCountSymbolsInRadius(vJ1, 3, Protivnik)
                vC1 = f2.fCountSymbolsInRadius(vE1, 1, Igrok)
                vD1 = f2.fCountSymbolsInRadius(vJ1, 1, Igrok)
                ' Three or more nearby Igrok symbols accept vE1 outright. Otherwise vE1 is
                ' rejected only when more Protivnik symbols surround it than surround vJ1. With
                ' vC1 = 2, vA1 = 5 and vB1 = 3 the row is skipped, while with vA1 = 3 and vB1 = 3
                ' vE1 is still picked.
                If vC1 >= 3 Then
                    vPozicIgrok = vE1
                    vFlag3 = 1
                    Exit Sub
                ElseIf vA1 > vB1 Then
                Else
                    vPozicIgrok = vE1
                    vFlag3 = 1
                    Exit Sub
                End If
            End If
        Next vK1
    End Sub
    ''' <summary>
    ''' Starts from Protivnik15 rows and requires a Protivnik24 row at the same position whose
    ''' columns 2 and 3 both differ from Protivnik15 column 3. It then follows Protivnik15 columns 1
    ''' and 2 to Igrok15 rows. The followed position vH1 must also appear in Protivnik24 before its
    ''' Igrok15 column 3 is tested with fPosRoundPos and the Protivnik count is taken.
    ''' </summary>
    Private Sub f2_Advantage_prize()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer
        Dim vJ1 As Integer, vK1 As Integer, vL1 As Integer, vM1 As Integer, vN1 As Integer, vO1 As Integer, vP1 As Integer
        Dim vQ1 As Integer, vR1 As Integer, vS1 As Integer, vT1 As Integer, vU1 As Integer, vV1 As Integer, vW1 As Integer, vX1 As Integer, vY1 As Integer
        Dim vZ1 As Integer
        Dim vA2 As Integer, vB2 As Integer, vC2 As Integer, vD2 As Integer, vE2 As Integer

        For vB2 = 0 To vNumPozicProtivnik15 - 1
            vB1 = vPozicProtivnik15(vB2, 0)
            vG1 = vPozicProtivnik15(vB2, 1)
            vL1 = vPozicProtivnik15(vB2, 2)
            vP1 = vPozicProtivnik15(vB2, 6)
            vT1 = vPozicProtivnik15(vB2, 7)
            vX1 = vPozicProtivnik15(vB2, 3)

            For vC2 = 0 To vNumPozicProtivnik24 - 1
                ' vC1 serves as scratch for all three Select Case tests. Reassigning it in the
                ' inner loops leaves each outer Select unaffected, because a Select reads its test
                ' once on entry.
                vC1 = vPozicProtivnik24(vC2, 0)

                Select Case (vC1)
                    Case vB1 '-------------------------------
                        vD1 = vPozicProtivnik24(vC2, 1)
                        vI1 = vPozicProtivnik24(vC2, 4)
                        vM1 = vPozicProtivnik24(vC2, 5)
                        vQ1 = vPozicProtivnik24(vC2, 2)
                        vU1 = vPozicProtivnik24(vC2, 3)
                        vY1 = vPozicProtivnik24(vC2, 0)


                        If vX1 <> vQ1 And vX1 <> vU1 Then
                            For vE2 = 0 To vNumPozicIgrok15 - 1
                                vC1 = vPozicIgrok15(vE2, 0)

                                Select Case (vC1)
                                    ' vH1 keeps whichever of Protivnik15 columns 1 or 2 matched,
                                    ' since the next inner loop overwrites vC1.
                                    Case vG1, vL1 '-------------------------------
                                        vH1 = vC1
                                        vE1 = vPozicIgrok15(vE2, 0)
                                        vJ1 = vPozicIgrok15(vE2, 1)
                                        vN1 = vPozicIgrok15(vE2, 2)
                                        vR1 = vPozicIgrok15(vE2, 6)
                                        vV1 = vPozicIgrok15(vE2, 7)
                                        vZ1 = vPozicIgrok15(vE2, 3)
                                        For vD2 = 0 To vNumPozicProtivnik24 - 1
                                            vC1 = vPozicProtivnik24(vD2, 0)

                                            ' Requires vH1 to appear as a Protivnik24 position; if
                                            ' several rows match, the same test repeats for each.
                                            Select Case (vC1)
                                                Case vH1 '-------------------------------
                                                    vF1 = vPozicProtivnik24(vD2, 1)
                                                    vK1 = vPozicProtivnik24(vD2, 4)
                                                    vO1 = vPozicProtivnik24(vD2, 5)
                                                    vS1 = vPozicProtivnik24(vD2, 2)
                                                    vW1 = vPozicProtivnik24(vD2, 3)
                                                    vA2 = vPozicProtivnik24(vD2, 0)
                                                    '----------------------------------------------
                                                    If f2.fPosRoundPos(vH1, vZ1) Then
                                                        ' At least two Protivnik symbols within radius 1 of
                                                        ' vH1 pick it; one or none moves the scan on to the
                                                        ' next row.
                                                        vA1 = f2.fCountSymbolsInRadius(vH1, 1, Protivnik)
                                                        If vA1 >= 2 Then
                                                            vPozicIgrok = vH1
                                                            vFlag3 = 1
                                                            Exit Sub
                                                        End If
                                                    End If
                                            End Select
                                        Next vD2
                                End Select
                            Next vE2
                        End If

                End Select
            Next vC2
        Next vB2
    End Sub
    ''' <summary>
    ''' Picks the column-1 position vB1 of the first Igrok24 row that meets every test. The row must
    ''' pass fCourseIsResolved, and column 0 must relate by fPosRoundPos to column 2 or to column 3.
    ''' Columns 2 and 3 must also relate to each other, and columns 4, 5 and 1 must pass
    ''' fNotToLoseAdvantage against column 2. Finally, at least five Igrok symbols must lie within
    ''' radius 2 of vB1.
    ''' </summary>
    Private Sub f3_Advantage_prize_3()
        Dim vA1 As Integer, vB1 As Integer, vC1 As Integer, vD1 As Integer, vE1 As Integer, vF1 As Integer, vG1 As Integer, vH1 As Integer, vI1 As Integer

        For vH1 = 0 To vNumPozicIgrok24 - 1

            vB1 = vPozicIgrok24(vH1, 1)
            vC1 = vPozicIgrok24(vH1, 4)
            vD1 = vPozicIgrok24(vH1, 5)
            vE1 = vPozicIgrok24(vH1, 2)
            vF1 = vPozicIgrok24(vH1, 3)
            vG1 = vPozicIgrok24(vH1, 0)

            ' VB's And and Or always evaluate both sides, so every f2 call in this condition runs
            ' for each row. The parentheses make the first pair of fPosRoundPos tests an
            ' either-or.
            If f2.fCourseIsResolved(vB1, 2) And (f2.fPosRoundPos(vG1, vE1) Or f2.fPosRoundPos(vG1, vF1)) And f2.fPosRoundPos(vE1, vF1) And (f2.fNotToLoseAdvantage(vC1, vE1, -1, 1) And f2.fNotToLoseAdvantage(vD1, vE1, -1, 1) And f2.fNotToLoseAdvantage(vB1, vE1, -1, 1)) Then
                vA1 = f2.fCountSymbolsInRadius(vB1, 2, Igrok)
                ' The threshold here is five, one higher than the four required at radius 2 in
                ' f3_Advantage_prize_5, so a count of 4 rejects the row.
                If vA1 >= 5 Then
                    vPozicIgrok = vB1
                    vFlag3 = 1
                    Exit Sub
                End If
            End If
        Next vH1
    End Sub
End Class
