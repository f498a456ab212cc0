' Scans precomputed tables of position values to find one position that completes a chained
' pattern. On the first hit it writes that position to vPozicIgrok, sets vFlag3 to 1 and returns.
' Each routine joins rows across tables in nested loops, matching a row's column 0 against values
' taken from an outer row, and filters each candidate with f2 predicates. Selector 2 reads the
' vPozicIgrok* tables and needs f2.fNotToLoseAdvantage to return True; selector 1 and
' fProtection_Combo27 read the vPozicProtivnik* tables and need the f2.fAdvantage_prize family to
' return False. The tables and their vNum* counts must be filled before any routine runs, and when
' nothing matches neither vPozicIgrok nor vFlag3 is written. fCombo27 and fProtection_Combo27 also
' use myGlobalData.vPos1_1 as a scratch join key, so the value they last read stays there
' afterwards.
Partial Public Class myPriv1

    ''' <summary>
    ''' Five-level join: table 31 gives four values, tables 27 and 15 each pick one of them (Pozic2
    ''' and Pozic3, never the same), table 12 is keyed on Pozic3, and a second pass over table 27 is
    ''' keyed on the table-12 row. The result is Pozic3, the column-0 value of the table-15 row. The
    ''' first full chain that passes every check wins, because Exit Sub leaves all loops at once.
    ''' </summary>
    Private Sub fCombo28_2FineTuning(ByVal n As Integer)
        Dim Pozic1_3, Pozic1_2, Pozic2_2 As Integer
        Dim Pozic2_1 As Integer
        Dim Pozic2_4, Pozic3_3, Flag As Integer
        Dim Pozic1_1, Pozic2_3, Pozic3_4, Pozic1_4 As Integer
        Dim Pozic2, Pozic3, Pozic4_4 As Integer
        Dim posic5, posic7, posic0, posic8, posic10 As Integer
        Dim posic15, posic18 As Integer
        Dim posic11, posic19, posic26_1 As Integer
        Dim posic22_1, Pos_1 As Integer
        Dim posic24_1, k1, k2, k3, k4, k5, pozic33 As Integer
        Dim Pozic1_1a, PR_Priv As Integer
        Dim Pos1_1, Pos2_1, Pos3_1 As Integer
        ' n picks the side: 2 reads the vPozicIgrok tables and requires fNotToLoseAdvantage to be
        ' True, 1 reads the vPozicProtivnik tables and requires fAdvantage_prize to be False; any
        ' other n falls through without touching vPozicIgrok or vFlag3.
        Select Case n
            Case 2
                ' Each table-31 row holds four position values in columns 0 to 3 and an extra
                ' value in column 4, which must later differ from column 3 of the chosen table-15
                ' row.
                For k1 = 0 To vNumPozicIgrok31 - 1 '9
                    Pozic1_1 = vPozicIgrok31(k1, 0)
                    Pozic2_2 = vPozicIgrok31(k1, 1)
                    Pozic3_3 = vPozicIgrok31(k1, 2)
                    Pozic4_4 = vPozicIgrok31(k1, 3)
                    Pozic1_1a = vPozicIgrok31(k1, 4)
                    For k2 = 0 To vNumPozicIgrok27 - 1 '1
                        ' Pozic2 is reset for every table-27 row and only receives a real value
                        ' when the Case below matches, and the deeper loops run only inside that
                        ' Case.
                        Pozic2 = -1
                        Pozic1_2 = vPozicIgrok27(k2, 0)
                        ' A Case with a value list matches when column 0 equals any of the four
                        ' table-31 values; if two of those values are equal, the row still matches
                        ' once.
                        Select Case Pozic1_2
                            Case Pozic1_1, Pozic2_2, Pozic3_3, Pozic4_4
                                Pozic2 = Pozic1_2
                                Pos1_1 = vPozicIgrok27(k2, 0)
                                posic5 = vPozicIgrok27(k2, 1)
                                posic7 = vPozicIgrok27(k2, 2)
                                ' Both columns 1 and 2 of the matched table-27 row must pass. VB's
                                ' And does not short-circuit, so both f2 calls run even when the
                                ' first returns False.
                                If f2.fNotToLoseAdvantage(posic5, -1, -1, 0) And f2.fNotToLoseAdvantage(posic7, -1, -1, 0) Then
                                    For k3 = 0 To vNumPozicIgrok15 - 1 '2
                                        Pozic3 = -1
                                        Pozic1_3 = vPozicIgrok15(k3, 0)
                                        ' Skipping the table-15 row whose key equals Pozic2 keeps
                                        ' Pozic2 and Pozic3 as two different values out of the
                                        ' same table-31 row.
                                        If Pozic1_3 <> Pozic2 Then
                                            Select Case Pozic1_3
                                                Case Pozic1_1, Pozic2_2, Pozic3_3, Pozic4_4
                                                    Pozic3 = Pozic1_3
                                                    Pos2_1 = vPozicIgrok15(k3, 0)
                                                    posic0 = vPozicIgrok15(k3, 1)
                                                    posic8 = vPozicIgrok15(k3, 2)
                                                    posic22_1 = vPozicIgrok15(k3, 6)
                                                    posic24_1 = vPozicIgrok15(k3, 7)
                                                    posic10 = vPozicIgrok15(k3, 3)
                                                    ' Column 3 of the table-15 row must differ from
                                                    ' column 4 of the table-31 row, and columns 6 and 7
                                                    ' must both pass the f2 check before any deeper work
                                                    ' is done.
                                                    If Pozic1_1a <> posic10 And f2.fNotToLoseAdvantage(posic22_1, -1, -1, 0) And f2.fNotToLoseAdvantage(posic24_1, -1, -1, 0) Then
                                                        PR_Priv = 0
                                                        ' Each of the four blocks copies one table-31 value
                                                        ' into Pozic1_4 when both Pozic2 and Pozic3 avoid
                                                        ' the other three values. Pozic1_4 is a local that
                                                        ' persists across iterations, so when no block
                                                        ' applies it keeps its earlier value, which is 0 on
                                                        ' the first pass.
                                                        If Pozic3 <> Pozic1_1 And Pozic3 <> Pozic2_2 And Pozic3 <> Pozic3_3 And Pozic2 <> Pozic1_1 And Pozic2 <> Pozic2_2 And Pozic2 <> Pozic3_3 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic4_4
                                                            If PR_Priv = 1 Then pozic33 = Pozic4_4
                                                        End If
                                                        If Pozic3 <> Pozic1_1 And Pozic3 <> Pozic2_2 And Pozic3 <> Pozic4_4 And Pozic2 <> Pozic1_1 And Pozic2 <> Pozic2_2 And Pozic2 <> Pozic4_4 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic3_3
                                                            If PR_Priv = 1 Then pozic33 = Pozic3_3
                                                        End If
                                                        If Pozic3 <> Pozic1_1 And Pozic3 <> Pozic3_3 And Pozic3 <> Pozic4_4 And Pozic2 <> Pozic1_1 And Pozic2 <> Pozic3_3 And Pozic2 <> Pozic4_4 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic2_2
                                                            If PR_Priv = 1 Then pozic33 = Pozic2_2
                                                        End If
                                                        If Pozic3 <> Pozic2_2 And Pozic3 <> Pozic3_3 And Pozic3 <> Pozic4_4 And Pozic2 <> Pozic2_2 And Pozic2 <> Pozic3_3 And Pozic2 <> Pozic4_4 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic1_1
                                                            If PR_Priv = 1 Then pozic33 = Pozic1_1
                                                        End If
                                                        ' The value chosen for Pozic1_4 must pass the same
                                                        ' f2 check before table 12 is scanned.
                                                        If f2.fNotToLoseAdvantage(Pozic1_4, -1, -1, 0) And f2.fNotToLoseAdvantage(pozic33, -1, -1, 0) Then
                                                            ' Table-12 rows are joined on column 0 equal to
                                                            ' Pozic3, so this level follows the value taken from
                                                            ' table 15, not the one from table 27.
                                                            For k4 = 0 To vNumPozicIgrok12 - 1 '3
                                                                'Constant
                                                                Pozic1_2 = vPozicIgrok12(k4, 0)
                                                                Select Case Pozic1_2
                                                                    Case Pozic3
                                                                        Pozic1_3 = vPozicIgrok12(k4, 0)
                                                                        Pos3_1 = vPozicIgrok12(k4, 1)
                                                                        posic11 = vPozicIgrok12(k4, 2)
                                                                        posic19 = vPozicIgrok12(k4, 3)
                                                                        Pozic2_4 = vPozicIgrok12(k4, 4)
                                                                        Pozic3_4 = vPozicIgrok12(k4, 5)
                                                                        ' All of columns 1 to 5 must pass. Columns 1 to 3
                                                                        ' (Pos3_1, posic11, posic19) also serve as the keys
                                                                        ' for the second pass over table 27.
                                                                        If f2.fNotToLoseAdvantage(Pozic2_4, -1, -1, 0) And f2.fNotToLoseAdvantage(Pozic3_4, -1, -1, 0) And f2.fNotToLoseAdvantage(Pos3_1, -1, -1, 0) And f2.fNotToLoseAdvantage(posic11, -1, -1, 0) And f2.fNotToLoseAdvantage(posic19, -1, -1, 0) Then
                                                                            ' Second pass over table 27, now keyed on any of the
                                                                            ' three table-12 values instead of the table-31
                                                                            ' values. Its columns 1 and 2 are compared with
                                                                            ' columns 1 and 2 of the table-15 row.
                                                                            For k5 = 0 To vNumPozicIgrok27 - 1 '4
                                                                                Pozic2_1 = vPozicIgrok27(k5, 0)
                                                                                Select Case Pozic2_1
                                                                                    Case Pos3_1, posic11, posic19
                                                                                        Pozic2_3 = vPozicIgrok27(k5, 0)
                                                                                        posic15 = vPozicIgrok27(k5, 1)
                                                                                        posic18 = vPozicIgrok27(k5, 2)
                                                                                        ' The four tests look for one value shared by the
                                                                                        ' pair posic0/posic8 (table 15) and the pair
                                                                                        ' posic15/posic18 (table 27). On the first shared
                                                                                        ' value, Pos_1 becomes the other member of the first
                                                                                        ' pair and posic26_1 the other member of the second.
                                                                                        ' Example: posic0 = 4, posic8 = 7, posic15 = 7,
                                                                                        ' posic18 = 9; the first two tests fail, the third
                                                                                        ' matches, giving Pos_1 = 4 and posic26_1 = 9. Flag
                                                                                        ' keeps later tests from overwriting, so posic0 =
                                                                                        ' posic15 takes priority.
                                                                                        Flag = 0
                                                                                        If Flag = 0 Then
                                                                                            If posic0 = posic15 Then
                                                                                                Pos_1 = posic8
                                                                                                posic26_1 = posic18
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 0 Then
                                                                                            If posic0 = posic18 Then
                                                                                                Pos_1 = posic8
                                                                                                posic26_1 = posic15
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 0 Then
                                                                                            If posic8 = posic15 Then
                                                                                                Pos_1 = posic0
                                                                                                posic26_1 = posic18
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 0 Then
                                                                                            If posic8 = posic18 Then
                                                                                                Pos_1 = posic0
                                                                                                posic26_1 = posic15
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        ' Only when the two pairs share a value are the two
                                                                                        ' leftover values checked. If both pass, Pozic3 is
                                                                                        ' stored and Exit Sub leaves all five loops
                                                                                        ' together.
                                                                                        If Flag = 1 Then
                                                                                            If f2.fNotToLoseAdvantage(Pos_1, -1, -1, 0) And f2.fNotToLoseAdvantage(posic26_1, -1, -1, 0) Then
                                                                                                vPozicIgrok = Pozic3
                                                                                                vFlag3 = 1 : Exit Sub
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next k5
                                                                        End If
                                                                End Select
                                                            Next k4
                                                        End If
                                                    End If
                                            End Select
                                        End If
                                    Next k3
                                End If
                        End Select
                    Next k2
                Next k1
            ' Same join as selector 2 over the vPozicProtivnik tables, with each f2 test inverted
            ' to require fAdvantage_prize = False. The result still goes to vPozicIgrok.
            Case 1
                For k1 = 0 To vNumPozicProtivnik31 - 1
                    Pozic1_1 = vPozicProtivnik31(k1, 0)
                    Pozic2_2 = vPozicProtivnik31(k1, 1)
                    Pozic3_3 = vPozicProtivnik31(k1, 2)
                    Pozic4_4 = vPozicProtivnik31(k1, 3)
                    Pozic1_1a = vPozicProtivnik31(k1, 4)
                    For k2 = 0 To vNumPozicProtivnik27 - 1
                        Pozic2 = -1
                        Pozic1_2 = vPozicProtivnik27(k2, 0)
                        Select Case Pozic1_2
                            Case Pozic1_1, Pozic2_2, Pozic3_3, Pozic4_4
                                Pozic2 = Pozic1_2
                                Pos1_1 = vPozicProtivnik27(k2, 0)
                                posic5 = vPozicProtivnik27(k2, 1)
                                posic7 = vPozicProtivnik27(k2, 2)
                                ' Columns 1 and 2 of the matched table-27 row must both give False
                                ' from fAdvantage_prize; both calls always run.
                                If f2.fAdvantage_prize(posic5, -1, -1, 0) = False And f2.fAdvantage_prize(posic7, -1, -1, 0) = False Then
                                    For k3 = 0 To vNumPozicProtivnik15 - 1
                                        Pozic3 = -1
                                        Pozic1_3 = vPozicProtivnik15(k3, 0)
                                        ' As on the other side, the table-15 key must differ from
                                        ' the table-27 key, so Pozic2 and Pozic3 are distinct
                                        ' values out of the table-31 row.
                                        If Pozic1_3 <> Pozic2 Then
                                            Select Case Pozic1_3
                                                Case Pozic1_1, Pozic2_2, Pozic3_3, Pozic4_4
                                                    Pozic3 = Pozic1_3
                                                    Pos2_1 = vPozicProtivnik15(k3, 0)
                                                    posic0 = vPozicProtivnik15(k3, 1)
                                                    posic8 = vPozicProtivnik15(k3, 2)
                                                    posic22_1 = vPozicProtivnik15(k3, 6)
                                                    posic24_1 = vPozicProtivnik15(k3, 7)
                                                    posic10 = vPozicProtivnik15(k3, 3)
                                                    ' Column 3 must differ from the table-31 column 4
                                                    ' value, and columns 6 and 7 must both give False.
                                                    If Pozic1_1a <> posic10 And f2.fAdvantage_prize(posic22_1, -1, -1, 0) = False And f2.fAdvantage_prize(posic24_1, -1, -1, 0) = False Then
                                                        PR_Priv = 0
                                                        ' Same four blocks as selector 2; Pozic1_4 keeps its
                                                        ' earlier value when none applies.
                                                        If Pozic3 <> Pozic1_1 And Pozic3 <> Pozic2_2 And Pozic3 <> Pozic3_3 And Pozic2 <> Pozic1_1 And Pozic2 <> Pozic2_2 And Pozic2 <> Pozic3_3 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic4_4
                                                            If PR_Priv = 1 Then pozic33 = Pozic4_4
                                                        End If
                                                        If Pozic3 <> Pozic1_1 And Pozic3 <> Pozic2_2 And Pozic3 <> Pozic4_4 And Pozic2 <> Pozic1_1 And Pozic2 <> Pozic2_2 And Pozic2 <> Pozic4_4 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic3_3
                                                            If PR_Priv = 1 Then pozic33 = Pozic3_3
                                                        End If
                                                        If Pozic3 <> Pozic1_1 And Pozic3 <> Pozic3_3 And Pozic3 <> Pozic4_4 And Pozic2 <> Pozic1_1 And Pozic2 <> Pozic3_3 And Pozic2 <> Pozic4_4 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic2_2
                                                            If PR_Priv = 1 Then pozic33 = Pozic2_2
                                                        End If
                                                        If Pozic3 <> Pozic2_2 And Pozic3 <> Pozic3_3 And Pozic3 <> Pozic4_4 And Pozic2 <> Pozic2_2 And Pozic2 <> Pozic3_3 And Pozic2 <> Pozic4_4 Then
                                                            If PR_Priv = 0 Then Pozic1_4 = Pozic1_1
                                                            If PR_Priv = 1 Then pozic33 = Pozic1_1
                                                        End If
                                                        ' The derived Pozic1_4 must give False before table
                                                        ' 12 is scanned.
                                                        If f2.fAdvantage_prize(Pozic1_4, -1, -1, 0) = False And f2.fAdvantage_prize(pozic33, -1, -1, 0) = False Then
                                                            For k4 = 0 To vNumPozicProtivnik12 - 1
                                                                'Constant
                                                                Pozic1_2 = vPozicProtivnik12(k4, 0)
                                                                Select Case Pozic1_2
                                                                    Case Pozic3
                                                                        Pozic1_3 = vPozicProtivnik12(k4, 0)
                                                                        Pos3_1 = vPozicProtivnik12(k4, 1)
                                                                        posic11 = vPozicProtivnik12(k4, 2)
                                                                        posic19 = vPozicProtivnik12(k4, 3)
                                                                        Pozic2_4 = vPozicProtivnik12(k4, 4)
                                                                        Pozic3_4 = vPozicProtivnik12(k4, 5)
                                                                        ' All five table-12 columns must give False; columns
                                                                        ' 1 to 3 then key the second pass over table 27.
                                                                        If f2.fAdvantage_prize(Pozic2_4, -1, -1, 0) = False And f2.fAdvantage_prize(Pozic3_4, -1, -1, 0) = False And f2.fAdvantage_prize(Pos3_1, -1, -1, 0) = False And f2.fAdvantage_prize(posic11, -1, -1, 0) = False And f2.fAdvantage_prize(posic19, -1, -1, 0) = False Then
                                                                            For k5 = 0 To vNumPozicProtivnik27 - 1
                                                                                Pozic2_1 = vPozicProtivnik27(k5, 0)
                                                                                Select Case Pozic2_1
                                                                                    Case Pos3_1, posic11, posic19
                                                                                        Pozic2_3 = vPozicProtivnik27(k5, 0)
                                                                                        posic15 = vPozicProtivnik27(k5, 1)
                                                                                        posic18 = vPozicProtivnik27(k5, 2)
                                                                                        ' Same shared-value search as selector 2. For
                                                                                        ' example, posic0 = 2, posic8 = 5, posic15 = 8,
                                                                                        ' posic18 = 2 matches on the second test and gives
                                                                                        ' Pos_1 = 5 and posic26_1 = 8.
                                                                                        Flag = 0
                                                                                        If Flag = 0 Then
                                                                                            If posic0 = posic15 Then
                                                                                                Pos_1 = posic8
                                                                                                posic26_1 = posic18
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 0 Then
                                                                                            If posic0 = posic18 Then
                                                                                                Pos_1 = posic8
                                                                                                posic26_1 = posic15
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 0 Then
                                                                                            If posic8 = posic15 Then
                                                                                                Pos_1 = posic0
                                                                                                posic26_1 = posic18
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 0 Then
                                                                                            If posic8 = posic18 Then
                                                                                                Pos_1 = posic0
                                                                                                posic26_1 = posic15
                                                                                                Flag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag = 1 Then
                                                                                            ' Both leftover values must give False for the chain
                                                                                            ' to be accepted.
                                                                                            If f2.fAdvantage_prize(Pos_1, -1, -1, 0) = False And f2.fAdvantage_prize(posic26_1, -1, -1, 0) = False Then
                                                                                                ' The result is the table-15 key Pozic3, written to
                                                                                                ' vPozicIgrok just as on the other side.
                                                                                                vPozicIgrok = Pozic3
                                                                                                vFlag3 = 1 : Exit Sub
                                                                                            End If
                                                                                        End If
                                                                                End Select
                                                                            Next k5
                                                                        End If
                                                                End Select
                                                            Next k4
                                                        End If
                                                    End If
                                            End Select
                                        End If
                                    Next k3
                                End If
                        End Select
                    Next k2
                Next k1
        End Select
    End Sub


    ''' <summary>
    ''' Three-level join: a table-20 candidate, table-27 rows with the same column 0, and table-24
    ''' rows whose column 0 equals either column 1 or column 2 of that table-27 row. The result is
    ''' the table-20 candidate itself.
    ''' </summary>
    Private Sub fCombo27(ByVal n As Integer)
        Dim Pozic1_1, Pozic1_2, Pos1_1, posic5, posic7, Pos2_1 As Integer
        Dim posic0, posic8, posic10, Pozic2, Poz As Integer
        Dim posic15, posic18 As Integer
        Dim posic28, k1, k2, k3, posic24_1, posic23_1 As Integer
        ' n = 2 uses the vPozicIgrok tables and myGlobalData.Igrok; n = 1 uses the vPozicProtivnik
        ' tables and myGlobalData.Protivnik. Any other n does nothing.
        Select Case n
            Case 2
                ' Column 1 of each table-20 row is checked with a last argument of 2, not the 0
                ' used in the other calls, before the row's column 0 is tried as a candidate.
                For k1 = 0 To vNumPozicIgrok20 - 1 '1
                    Pozic1_1 = vPozicIgrok20(k1, 0)
                    Pos1_1 = vPozicIgrok20(k1, 1)
                    If f2.fNotToLoseAdvantage(Pos1_1, -1, -1, 2) Then
                        For k2 = 0 To vNumPozicIgrok27 - 1 '2
                            ' myGlobalData.vPos1_1 serves as the current join key and is
                            ' overwritten on every iteration of this loop and the inner one. After
                            ' the call it holds the last key read, which is a table-24 key if a
                            ' hit occurred.
                            myGlobalData.vPos1_1 = vPozicIgrok27(k2, 0) '3
                            Pozic1_2 = myGlobalData.vPos1_1
                            If Pozic1_2 = Pozic1_1 Then
                                Pos2_1 = vPozicIgrok27(k2, 0)
                                posic5 = vPozicIgrok27(k2, 1)
                                posic7 = vPozicIgrok27(k2, 2)
                                ' Columns 3 and 4 of the table-27 row (posic10, posic8) must later
                                ' differ from both table-24 columns 2 and 3.
                                posic10 = vPozicIgrok27(k2, 3)
                                posic8 = vPozicIgrok27(k2, 4)
                                For k3 = 0 To vNumPozicIgrok24 - 1 '4
                                    myGlobalData.vPos1_1 = vPozicIgrok24(k3, 0)
                                    Pozic2 = myGlobalData.vPos1_1
                                    ' A table-24 row joins when its key equals either of the two
                                    ' table-27 values; the other of the two becomes Poz below.
                                    If Pozic2 = posic5 Or Pozic2 = posic7 Then
                                        posic0 = vPozicIgrok24(k3, 1)
                                        posic24_1 = vPozicIgrok24(k3, 4)
                                        posic23_1 = vPozicIgrok24(k3, 5)
                                        posic15 = vPozicIgrok24(k3, 2)
                                        posic18 = vPozicIgrok24(k3, 3)
                                        Pozic1_2 = vPozicIgrok24(k3, 0)
                                        posic28 = vPozicIgrok24(k3, 6)
                                        ' VB's And binds tighter than Or, so the symbol test reads
                                        ' Igrok = "0" Or (Igrok = "+" And posic28 = 0). With "+",
                                        ' column 6 of the table-24 row must be 0; with "0", column
                                        ' 6 is ignored; with any other value the row is rejected.
                                        If posic10 <> posic15 And posic8 <> posic15 And posic10 <> posic18 And posic8 <> posic18 And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And posic28 = 0) Then
                                            ' vPos1_1 still holds the table-24 key, which equals
                                            ' posic5 or posic7, so Poz becomes the partner value.
                                            ' Example: posic5 = 3, posic7 = 6, key 6 gives Poz =
                                            ' 3. When posic5 = posic7, both lines run and Poz is
                                            ' that same value.
                                            If myGlobalData.vPos1_1 = posic5 Then Poz = posic7
                                            If myGlobalData.vPos1_1 = posic7 Then Poz = posic5
                                            ' In a single-line If, every statement joined by
                                            ' colons after Then runs only when the condition
                                            ' holds, so the store, the flag and Exit Sub happen
                                            ' together. The result is the table-20 candidate
                                            ' Pozic1_1.
                                            If f2.fAdvantage_loss(Poz) = False And f2.fNotToLoseAdvantage(posic0, posic15, -1, 0) Then vPozicIgrok = Pozic1_1 : vFlag3 = 1 : Exit Sub
                                        End If
                                    End If
                                Next k3
                            End If
                        Next k2
                    End If
                Next k1
            ' Mirror of selector 2 over the vPozicProtivnik tables. Each f2 test requires False,
            ' and the partner value is checked with fAdvantage_prize_4Z instead of
            ' fAdvantage_loss.
            Case 1
                For k1 = 0 To vNumPozicProtivnik20 - 1 '1
                    Pozic1_1 = vPozicProtivnik20(k1, 0)
                    Pos1_1 = vPozicProtivnik20(k1, 1)
                    ' The table-20 column 1 value must give False from fAdvantage_prize, again
                    ' with a last argument of 2.
                    If f2.fAdvantage_prize(Pos1_1, -1, -1, 2) = False Then
                        For k2 = 0 To vNumPozicProtivnik27 - 1 '2
                            ' As on the other side, the shared myGlobalData.vPos1_1 is overwritten
                            ' with each table-27 and table-24 key.
                            myGlobalData.vPos1_1 = vPozicProtivnik27(k2, 0) '3
                            Pozic1_2 = myGlobalData.vPos1_1
                            If Pozic1_2 = Pozic1_1 Then
                                Pos2_1 = vPozicProtivnik27(k2, 0)
                                posic5 = vPozicProtivnik27(k2, 1)
                                posic7 = vPozicProtivnik27(k2, 2)
                                posic10 = vPozicProtivnik27(k2, 3)
                                posic8 = vPozicProtivnik27(k2, 4)
                                For k3 = 0 To vNumPozicProtivnik24 - 1 '4
                                    myGlobalData.vPos1_1 = vPozicProtivnik24(k3, 0)
                                    Pozic2 = myGlobalData.vPos1_1
                                    If Pozic2 = posic5 Or Pozic2 = posic7 Then
                                        posic0 = vPozicProtivnik24(k3, 1)
                                        posic24_1 = vPozicProtivnik24(k3, 4)
                                        posic23_1 = vPozicProtivnik24(k3, 5)
                                        posic15 = vPozicProtivnik24(k3, 2)
                                        posic18 = vPozicProtivnik24(k3, 3)
                                        Pozic1_2 = vPozicProtivnik24(k3, 0)
                                        posic28 = vPozicProtivnik24(k3, 6)
                                        ' Same precedence rule: Protivnik "0" accepts any column 6
                                        ' value, while "+" requires column 6 to be 0.
                                        If posic10 <> posic15 And posic8 <> posic15 And posic10 <> posic18 And posic8 <> posic18 And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And posic28 = 0) Then
                                            ' Poz becomes the table-27 value that the table-24 key
                                            ' did not match.
                                            If myGlobalData.vPos1_1 = posic5 Then Poz = posic7
                                            If myGlobalData.vPos1_1 = posic7 Then Poz = posic5
                                            ' Both the partner value and the posic0/posic15 pair
                                            ' must give False; the table-20 candidate is then
                                            ' stored in vPozicIgrok.
                                            If f2.fAdvantage_prize_4Z(Poz) = False And f2.fAdvantage_prize(posic0, posic15, -1, 0) = False Then vPozicIgrok = Pozic1_1 : vFlag3 = 1 : Exit Sub
                                        End If
                                    End If
                                Next k3
                            End If
                        Next k2
                    End If
                Next k1
        End Select
    End Sub

    ''' <summary>
    ''' Same three-level join as fCombo27 with selector 1, with one extra gate: the table-20
    ''' candidate must also appear as column 0 of some table-30 row. It has no selector, always
    ''' reads the vPozicProtivnik tables, checks table-20 column 1 with a last argument of 0 rather
    ''' than 2, and on a hit stores the candidate in vPozicIgrok and sets vFlag3.
    ''' </summary>
    Private Sub fProtection_Combo27()
        Dim posic24_1, posic23_1, Pozic2 As Integer
        Dim Pozic1_1, Pos1_1, posic7, posic8, posic10, posic15, posic18 As Integer
        Dim Pos1_2, posic5 As Integer
        Dim Pozic1_2, posic0, Pos2_1, Poz2 As Integer
        Dim k1, k2, k3, k4, posic28 As Integer
        For k1 = 0 To vNumPozicProtivnik20 - 1 '1
            Pozic1_1 = vPozicProtivnik20(k1, 0)
            Pos1_1 = vPozicProtivnik20(k1, 1)
            ' The table-20 column 1 value must give False before the candidate is looked up in
            ' table 30.
            If f2.fAdvantage_prize(Pos1_1, -1, -1, 0) = False Then
                ' Table 30 only gates the scan: each of its rows whose column 0 equals Pozic1_1
                ' triggers a full pass over table 27. If several rows match, the pass repeats with
                ' the same outcome, and if none matches the candidate is skipped.
                For k2 = 0 To vNumPozicProtivnik30 - 1 '2
                    myGlobalData.vPos1_1 = vPozicProtivnik30(k2, 0) '3
                    Pos1_2 = myGlobalData.vPos1_1
                    If Pos1_2 = Pozic1_1 Then
                        For k4 = 0 To vNumPozicProtivnik27 - 1 '3
                            ' myGlobalData.vPos1_1 is overwritten first with the table-30 key,
                            ' then with the table-27 key and the table-24 key, so its final value
                            ' depends on where the search stopped.
                            myGlobalData.vPos1_1 = vPozicProtivnik27(k4, 0) '3
                            Pos1_2 = myGlobalData.vPos1_1
                            If Pos1_2 = Pozic1_1 Then
                                Pos2_1 = vPozicProtivnik27(k4, 0)
                                posic5 = vPozicProtivnik27(k4, 1)
                                posic7 = vPozicProtivnik27(k4, 2)
                                posic10 = vPozicProtivnik27(k4, 3)
                                posic8 = vPozicProtivnik27(k4, 4)
                                ' Table-24 rows join when their key equals either of the two
                                ' table-27 values, just as in fCombo27.
                                For k3 = 0 To vNumPozicProtivnik24 - 1 '4
                                    myGlobalData.vPos1_1 = vPozicProtivnik24(k3, 0)
                                    Pozic2 = myGlobalData.vPos1_1
                                    If Pozic2 = posic5 Or Pozic2 = posic7 Then
                                        posic0 = vPozicProtivnik24(k3, 1)
                                        posic24_1 = vPozicProtivnik24(k3, 4)
                                        posic23_1 = vPozicProtivnik24(k3, 5)
                                        posic15 = vPozicProtivnik24(k3, 2)
                                        posic18 = vPozicProtivnik24(k3, 3)
                                        Pozic1_2 = vPozicProtivnik24(k3, 0)
                                        posic28 = vPozicProtivnik24(k3, 6)
                                        ' Neither table-27 column 3 nor column 4 may equal
                                        ' table-24 column 2 or 3. The symbol test parses as
                                        ' Protivnik = "0" Or (Protivnik = "+" And posic28 = 0).
                                        If posic10 <> posic15 And posic8 <> posic15 And posic10 <> posic18 And posic8 <> posic18 And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And posic28 = 0) Then
                                            ' Poz2 becomes the partner of the matched value; for
                                            ' example, posic5 = 1, posic7 = 8 and key 1 give Poz2
                                            ' = 8.
                                            If myGlobalData.vPos1_1 = posic5 Then Poz2 = posic7
                                            If myGlobalData.vPos1_1 = posic7 Then Poz2 = posic5
                                            ' Both checks must give False, and the store, the flag
                                            ' and Exit Sub then run together, ending all four
                                            ' loops.
                                            If f2.fAdvantage_prize_4Z(Poz2) = False And f2.fAdvantage_prize(posic0, posic15, -1, 0) = False Then vPozicIgrok = Pozic1_1 : vFlag3 = 1 : Exit Sub
                                        End If
                                    End If
                                Next k3
                            End If
                        Next k4
                    End If
                Next k2
            End If
        Next k1
    End Sub
End Class
