' Picks a position by joining rows of the integer tables held in myGlobalData. Column 0 of every
' table is a position key, and the other columns hold related values that are compared with each
' other or tested with the predicate helpers on myGlobalData.f2. Each search walks rows in index
' order, so scan order decides which of several candidates wins. The first key that passes every
' check is written to myGlobalData.vPozicIgrok, vFlag3 is set to 1, and the routine returns at
' once. When nothing matches, neither of those two is assigned, so vFlag3 changes only on a
' successful search. The tables and their vNum row counts must be filled before any routine runs,
' and each GoTo label just before a Next acts as a skip to the next row.
Imports System.Math
Imports System.Int32
Partial Public Class myPriv1


    ''' <summary>
    ''' Runs one of two parallel searches chosen by n. A value of 2 scans the Igrok tables and
    ''' screens values with fAdvantage_loss, 1 scans the Protivnik tables and screens with
    ''' fAdvantage_prize_4Z, and any other value does nothing. A match needs a table 15 row, a table
    ''' 24 row with the same key, a second table 24 row keyed by column 1 or 2 of that table 15 row,
    ''' and a table 20 row keyed by its column 6 or 7.
    ''' </summary>
    Private Sub fCombo67(ByVal n As Integer)

        Dim i, ir, i11, i12, a2, j, k, u, u1, i8, i7, i3, i4, i6, i9, k2, u2, a11, a3, i13, i20 As Integer

        If n = 2 Then
            ' In each table 15 row, column 0 links to table 24, columns 1 and 2 form one key pair,
            ' and columns 6 and 7 form another. Column 3 is the value that columns 2 and 3 of the
            ' table 24 rows must avoid.
            For i = 0 To myGlobalData.vNumPozicIgrok15 - 1
                i7 = myGlobalData.vPozicIgrok15(i, 0)
                i11 = myGlobalData.vPozicIgrok15(i, 1)
                i12 = myGlobalData.vPozicIgrok15(i, 2)
                i3 = myGlobalData.vPozicIgrok15(i, 6)
                i4 = myGlobalData.vPozicIgrok15(i, 7)
                i8 = myGlobalData.vPozicIgrok15(i, 3)
                If True Then
                    For j = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(j, 0)
                        ' myGlobalData.vPos1_1 is shared scratch state that each nested scan
                        ' overwrites. Every Select and comparison reads the value set by the
                        ' innermost loop currently running, and after a successful search it holds
                        ' the chosen key.
                        Select Case myGlobalData.vPos1_1
                            Case i7
                                a2 = myGlobalData.vPozicIgrok24(j, 1)
                                i9 = myGlobalData.vPozicIgrok24(j, 4)
                                i6 = myGlobalData.vPozicIgrok24(j, 5)
                                k = myGlobalData.vPozicIgrok24(j, 2)
                                u = myGlobalData.vPozicIgrok24(j, 3)
                                u1 = myGlobalData.vPozicIgrok24(j, 0)
                                ' VB's And does not short-circuit, so all three fAdvantage_loss
                                ' calls run even when the column 3 test has already failed. The
                                ' row passes only if column 3 of the table 15 row differs from
                                ' columns 2 and 3 here and none of columns 1, 4 and 5 is flagged.
                                If (i8 <> k And i8 <> u) And _
                                    Not myGlobalData.f2.fAdvantage_loss(a2) And _
                                    Not myGlobalData.f2.fAdvantage_loss(i9) And _
                                    Not myGlobalData.f2.fAdvantage_loss(i6) Then
                                    ' A second pass over the same table 24. Only rows keyed by
                                    ' either key of the column 1/2 pair reach the checks; other
                                    ' rows jump to L_102.
                                    For ir = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(ir, 0)
                                        Select Case myGlobalData.vPos1_1
                                            Case i11, i12
                                            Case Else
                                                GoTo L_102
                                        End Select

                                        a2 = myGlobalData.vPozicIgrok24(ir, 1)
                                        i9 = myGlobalData.vPozicIgrok24(ir, 4)
                                        i6 = myGlobalData.vPozicIgrok24(ir, 5)
                                        k2 = myGlobalData.vPozicIgrok24(ir, 2)
                                        u2 = myGlobalData.vPozicIgrok24(ir, 3)
                                        u1 = myGlobalData.vPozicIgrok24(ir, 0)
                                        ' Columns 2 and 3 of this second row must overlap neither
                                        ' column 3 of the table 15 row nor columns 2 and 3 of the
                                        ' first table 24 row. For example, with i8 = 4, k = 1 and
                                        ' u = 2, a row holding 3 and 5 passes, but 2 and 6 fails
                                        ' on u.
                                        If (i8 <> k2 And i8 <> u2 And k <> k2 And k <> u2 And u <> k2 And u <> u2) And _
                                            Not myGlobalData.f2.fAdvantage_loss(a2) And _
                                            Not myGlobalData.f2.fAdvantage_loss(i9) And _
                                            Not myGlobalData.f2.fAdvantage_loss(i6) Then
                                            ' Chooses the partner of the key just matched: a row
                                            ' keyed i11 gives i12, and a row keyed i12 gives i11,
                                            ' with the first branch winning when the two are
                                            ' equal. For example, i11 = 5, i12 = 9 and a row keyed
                                            ' 9 give a2 = 5. The Select above lets only these two
                                            ' keys through, so a11 always ends at 1.
                                            a11 = 0
                                            If a11 = 0 Then
                                                If myGlobalData.vPos1_1 = i11 Then
                                                    a2 = i12
                                                    a11 = 1
                                                End If
                                            End If
                                            If a11 = 0 Then
                                                If myGlobalData.vPos1_1 = i12 Then
                                                    a2 = i11
                                                    a11 = 1
                                                End If
                                            End If
                                            If a11 = 1 Then
                                                ' The partner key must also pass the screen. a2 no
                                                ' longer holds column 1, which was already tested.
                                                If Not myGlobalData.f2.fAdvantage_loss(a2) Then
                                                    ' A third scan, over table 20, keeps only rows keyed
                                                    ' by column 6 or 7 of the table 15 row. Their column
                                                    ' 1 must pass the screen.
                                                    For i20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(i20, 0)
                                                        Select Case myGlobalData.vPos1_1
                                                            Case i3, i4
                                                            Case Else
                                                                GoTo L_test101
                                                        End Select
                                                        i9 = myGlobalData.vPozicIgrok20(i20, 1)
                                                        If Not myGlobalData.f2.fAdvantage_loss(i9) Then
                                                            ' Applies the same partner rule to the pair i3/i4: a
                                                            ' row keyed i3 gives i13 = i4 and vice versa, and
                                                            ' that partner must pass the screen before the match
                                                            ' is taken.
                                                            a3 = 0
                                                            If a3 = 0 Then
                                                                If myGlobalData.vPos1_1 = i3 Then
                                                                    i13 = i4
                                                                    a3 = 1
                                                                End If
                                                            End If
                                                            If a3 = 0 Then
                                                                If myGlobalData.vPos1_1 = i4 Then
                                                                    i13 = i3
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            If a3 = 1 Then
                                                                If Not myGlobalData.f2.fAdvantage_loss(i13) Then

                                                                    ' The chosen position is the table 20 key, i3 or i4,
                                                                    ' left in vPos1_1 by this scan. It is not the table
                                                                    ' 15 or table 24 key.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                    vFlag3 = 1
                                                                    Return
                                                                End If
                                                            End If
                                                        End If
L_test101:
                                                    Next i20
                                                End If
                                            End If
                                        End If

L_102:
                                    Next ir

                                End If
                        End Select
                    Next j

                End If
            Next i

        End If




        ' Mirrors the n = 2 branch over the Protivnik tables, with fAdvantage_prize_4Z in place of
        ' fAdvantage_loss. A value passes when that predicate is false.
        If n = 1 Then
            For i = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                i7 = myGlobalData.vPozicProtivnik15(i, 0)
                i11 = myGlobalData.vPozicProtivnik15(i, 1)
                i12 = myGlobalData.vPozicProtivnik15(i, 2)
                i3 = myGlobalData.vPozicProtivnik15(i, 6)
                i4 = myGlobalData.vPozicProtivnik15(i, 7)
                i8 = myGlobalData.vPozicProtivnik15(i, 3)
                If True Then
                    For j = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(j, 0)
                        Select Case myGlobalData.vPos1_1
                            Case i7
                                a2 = myGlobalData.vPozicProtivnik24(j, 1)
                                i9 = myGlobalData.vPozicProtivnik24(j, 4)
                                i6 = myGlobalData.vPozicProtivnik24(j, 5)
                                k = myGlobalData.vPozicProtivnik24(j, 2)
                                u = myGlobalData.vPozicProtivnik24(j, 3)
                                u1 = myGlobalData.vPozicProtivnik24(j, 0)
                                If (i8 <> k And i8 <> u) And _
                                    Not myGlobalData.f2.fAdvantage_prize_4Z(a2) And _
                                    Not myGlobalData.f2.fAdvantage_prize_4Z(i9) And _
                                    Not myGlobalData.f2.fAdvantage_prize_4Z(i6) Then

                                    ' Second pass over Protivnik table 24, restricted to rows
                                    ' keyed by column 1 or 2 of the table 15 row; other rows jump
                                    ' to L_test102.
                                    For ir = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(ir, 0)
                                        Select Case myGlobalData.vPos1_1
                                            Case i11, i12
                                            Case Else
                                                GoTo L_test102
                                        End Select
                                        a2 = myGlobalData.vPozicProtivnik24(ir, 1)
                                        i9 = myGlobalData.vPozicProtivnik24(ir, 4)
                                        i6 = myGlobalData.vPozicProtivnik24(ir, 5)
                                        k2 = myGlobalData.vPozicProtivnik24(ir, 2)
                                        u2 = myGlobalData.vPozicProtivnik24(ir, 3)
                                        u1 = myGlobalData.vPozicProtivnik24(ir, 0)
                                        ' Applies the same disjointness rule as the n = 2 branch:
                                        ' columns 2 and 3 here must avoid column 3 of the table 15
                                        ' row and columns 2 and 3 of the first table 24 row.
                                        If (i8 <> k2 And i8 <> u2 And k <> k2 And k <> u2 And u <> k2 And u <> u2) And _
                                            Not myGlobalData.f2.fAdvantage_prize_4Z(a2) And _
                                            Not myGlobalData.f2.fAdvantage_prize_4Z(i9) And _
                                            Not myGlobalData.f2.fAdvantage_prize_4Z(i6) Then

                                            ' Chooses the partner exactly as in the n = 2 branch,
                                            ' so a11 always ends at 1 here too.
                                            a11 = 0
                                            If a11 = 0 Then
                                                If myGlobalData.vPos1_1 = i11 Then
                                                    a2 = i12
                                                    a11 = 1
                                                End If
                                            End If
                                            If a11 = 0 Then
                                                If myGlobalData.vPos1_1 = i12 Then
                                                    a2 = i11
                                                    a11 = 1
                                                End If
                                            End If

                                            If a11 = 1 Then

                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(a2) Then
                                                    ' Only Protivnik table 20 rows keyed by column 6 or
                                                    ' 7 of the table 15 row are checked; others jump to
                                                    ' L_test103.
                                                    For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(i20, 0)
                                                        Select Case myGlobalData.vPos1_1
                                                            Case i3, i4
                                                            Case Else
                                                                GoTo L_test103
                                                        End Select
                                                        i9 = myGlobalData.vPozicProtivnik20(i20, 1)
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(i9) Then

                                                            a3 = 0
                                                            If a3 = 0 Then
                                                                If myGlobalData.vPos1_1 = i3 Then
                                                                    i13 = i4
                                                                    a3 = 1
                                                                End If
                                                            End If
                                                            If a3 = 0 Then
                                                                If myGlobalData.vPos1_1 = i4 Then
                                                                    i13 = i3
                                                                    a3 = 1
                                                                End If
                                                            End If

                                                            If a3 = 1 Then
                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(i13) Then

                                                                    ' Even in this Protivnik branch the result goes into
                                                                    ' myGlobalData.vPozicIgrok, the same field every
                                                                    ' routine here writes.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                    vFlag3 = 1
                                                                    Return
                                                                End If
                                                            End If
                                                        End If

L_test103:

                                                    Next i20
                                                End If
                                            End If
                                        End If
L_test102:
                                    Next ir

                                End If
                        End Select
                    Next j

                End If
            Next i

        End If

    End Sub

    ''' <summary>
    ''' Finds a key present in Protivnik tables 24, 15 and 31 whose related values do not collide.
    ''' It uses plain comparisons and no predicate screening.
    ''' </summary>
    Private Sub f3_2_2Z_CrossingClosing()
        Dim i12, i6, i7, i8, i15, i11, a2, a21, i, j23, jj31, ii, iii, j, i16, a5, a6, a7, a8, a9 As Integer

        ' Table 24 drives the outer loop with tables 15 and 31 nested inside. The result is
        ' therefore the key of the first table 24 row, in order, that has matching rows in both
        ' other tables.
        For ii = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            i6 = myGlobalData.vPozicProtivnik24(ii, 1)
            i7 = myGlobalData.vPozicProtivnik24(ii, 4)
            i8 = myGlobalData.vPozicProtivnik24(ii, 5)

            i12 = myGlobalData.vPozicProtivnik24(ii, 2)
            i11 = myGlobalData.vPozicProtivnik24(ii, 3)

            jj31 = myGlobalData.vPozicProtivnik24(ii, 0)
            For iii = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(iii, 0)
                Select Case myGlobalData.vPos1_1
                    Case jj31
                        i = myGlobalData.vPozicProtivnik15(iii, 0)
                        i15 = myGlobalData.vPozicProtivnik15(iii, 1)
                        a2 = myGlobalData.vPozicProtivnik15(iii, 2)
                        a21 = myGlobalData.vPozicProtivnik15(iii, 6)
                        j23 = myGlobalData.vPozicProtivnik15(iii, 7)
                        i16 = myGlobalData.vPozicProtivnik15(iii, 3)
                        ' Column 3 of the table 15 row must differ from both columns 2 and 3 of
                        ' the table 24 row. Those two columns are not compared with each other.
                        If (i12 <> i16 And i11 <> i16) Then
                            ' Only table 31 rows with the same key are examined; others jump to
                            ' L_23.
                            For j = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik31(j, 0)
                                Select Case myGlobalData.vPos1_1
                                    Case jj31
                                    Case Else
                                        GoTo L_23
                                End Select
                                a5 = myGlobalData.vPozicProtivnik31(j, 0)
                                a6 = myGlobalData.vPozicProtivnik31(j, 1)
                                a7 = myGlobalData.vPozicProtivnik31(j, 2)
                                a8 = myGlobalData.vPozicProtivnik31(j, 3)
                                a9 = myGlobalData.vPozicProtivnik31(j, 4)

                                ' Column 4 of the table 31 row must differ from all three values
                                ' above. For example, with i16 = 7, i12 = 3 and i11 = 8, a9 = 5
                                ' succeeds, while a9 = 3 fails and the next table 31 row is tried.
                                If (a9 <> i16 And i12 <> a9 And i11 <> a9) Then

                                    ' The Select cases guarantee that this key also equals column
                                    ' 0 of the matched table 15 and table 31 rows.
                                    myGlobalData.vPozicIgrok = jj31
                                    vFlag3 = 1

                                    Return
                                End If
L_23:
                            Next j
                        End If

                End Select
            Next iii
        Next ii


    End Sub

    ''' <summary>
    ''' Searches the Igrok tables for a key that passes a gate on its table 24 row, then checks a
    ''' table 15 row and a table 31 row with the same key. The fNotToLoseAdvantage calls pass 1 as
    ''' the last argument, and only one of columns 4 and 5 has to pass.
    ''' </summary>
    Private Sub f3_Advantage_prize_23()
        Dim i5, i6, i7, i8, a1, a2, aa1, i16, i15, i12, a11, a21, i, jj15, dd, jj31, vPos, i23 As Integer
        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            i6 = myGlobalData.vPozicIgrok24(i, 1)
            i7 = myGlobalData.vPozicIgrok24(i, 4)
            i8 = myGlobalData.vPozicIgrok24(i, 5)
            i12 = myGlobalData.vPozicIgrok24(i, 2)
            a11 = myGlobalData.vPozicIgrok24(i, 3)
            a21 = myGlobalData.vPozicIgrok24(i, 0)
            aa1 = myGlobalData.vPozicIgrok24(i, 6)
            ' VB gives And higher precedence than Or, so the mode test is true if Igrok is "0", or
            ' if Igrok is "+" with fCheck_DangerousCagesAtDagger false and column 6 equal to 0.
            ' The last line likewise reads as (column 4 passes and is not fPosRoundPos with column
            ' 1) Or (the same for column 5).
            If myGlobalData.f2.fCourseIsResolved(a21, 2) And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(a21) And aa1 = 0) And _
                myGlobalData.f2.fNotToLoseAdvantage(i6, i12, -1, 1) And _
                (myGlobalData.f2.fNotToLoseAdvantage(i7, i12, -1, 1) And Not myGlobalData.f2.fPosRoundPos(i7, i6) Or myGlobalData.f2.fNotToLoseAdvantage(i8, i12, -1, 1) And Not myGlobalData.f2.fPosRoundPos(i8, i6)) Then
                '' ******************** Сохраняем преимущество
                For jj15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    ' Only table 15 rows with the same key as the table 24 row are examined. Other
                    ' rows fall through the Select, which has no Case Else.
                    vPos = myGlobalData.vPozicIgrok15(jj15, 0)

                    Select Case vPos
                        Case a21
                            dd = myGlobalData.vPozicIgrok15(jj15, 0)

                            i15 = myGlobalData.vPozicIgrok15(jj15, 1)
                            a2 = myGlobalData.vPozicIgrok15(jj15, 2)
                            a1 = myGlobalData.vPozicIgrok15(jj15, 6)
                            ' aa1 is reused for column 7. Its table 24 value was already consumed
                            ' by the gate above.
                            aa1 = myGlobalData.vPozicIgrok15(jj15, 7)
                            i16 = myGlobalData.vPozicIgrok15(jj15, 3)
                            i23 = myGlobalData.vPozicIgrok15(jj15, 8)
                            ' Column 3 must avoid columns 2 and 3 of the table 24 row, and columns
                            ' 1, 2, 6 and 7 must pass fAdvantage_loss. Under "+", column 8 must
                            ' also be 0, with the same precedence as the gate.
                            If i16 <> i12 And _
                                i16 <> a11 And _
                                Not myGlobalData.f2.fAdvantage_loss(i15) And _
                                Not myGlobalData.f2.fAdvantage_loss(a2) And _
                                Not myGlobalData.f2.fAdvantage_loss(a1) And _
                                Not myGlobalData.f2.fAdvantage_loss(aa1) And _
                                (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And i23 = 0) Then
                                ' Table 31 rows with another key jump to L_test11.
                                For jj31 = 0 To myGlobalData.vNumPozicIgrok31 - 1
                                    vPos = myGlobalData.vPozicIgrok31(jj31, 0)
                                    Select Case vPos
                                        Case a21
                                        Case Else
                                            GoTo L_test11
                                    End Select

                                    ' i6, i7 and i8 are reloaded from the table 31 row. Columns 2
                                    ' and 3 go into i8 and i7 in that order, and the table 24
                                    ' values are read again on the next outer row.
                                    i5 = myGlobalData.vPozicIgrok31(jj31, 0)
                                    i6 = myGlobalData.vPozicIgrok31(jj31, 1)
                                    i8 = myGlobalData.vPozicIgrok31(jj31, 2)
                                    i7 = myGlobalData.vPozicIgrok31(jj31, 3)
                                    a1 = myGlobalData.vPozicIgrok31(jj31, 4)

                                    ' The tests against i12 and a11 already held at the table 15
                                    ' step. The new requirement is that column 4 of the table 31
                                    ' row differs from column 3 of the table 15 row, and that
                                    ' columns 1 to 3 pass the screen.
                                    If i16 <> a1 And _
                                     i16 <> i12 And _
                                     i16 <> a11 And _
                                      Not myGlobalData.f2.fAdvantage_loss(i6) And _
                                      Not myGlobalData.f2.fAdvantage_loss(i8) And _
                                      Not myGlobalData.f2.fAdvantage_loss(i7) Then

                                        myGlobalData.vPozicIgrok = a21
                                        vFlag3 = 1
                                        Return
                                    End If
L_test11:
                                Next jj31
                            End If
                    End Select
                Next jj15
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Works like f3_Advantage_prize_23 but with a stricter table 24 gate. fNotToLoseAdvantage gets
    ''' 0 as its last argument, columns 4 and 5 must both pass, and neither may satisfy
    ''' fCheck_FineTuning_3_Protivnik. Instead of table 31, it follows columns 1 and 2 of the table
    ''' 15 row back into table 15. It then requires fCountSymbolsInRadius to find no Protivnik
    ''' symbol within radius 1 of the key.
    ''' </summary>
    Private Sub f3_Advantage_prize_22()
        Dim i5, i6, i7, i8, a1, i16, i15, i12, a11, a21, aa1, i, jj15, jj31, dd, a2, a5, vPos, i23, a3 As Integer

        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            i6 = myGlobalData.vPozicIgrok24(i, 1)
            i7 = myGlobalData.vPozicIgrok24(i, 4)
            i8 = myGlobalData.vPozicIgrok24(i, 5)
            i12 = myGlobalData.vPozicIgrok24(i, 2)
            a11 = myGlobalData.vPozicIgrok24(i, 3)
            a21 = myGlobalData.vPozicIgrok24(i, 0)
            aa1 = myGlobalData.vPozicIgrok24(i, 6)
            ' The same precedence applies as in f3_Advantage_prize_23. Here the grouped part joins
            ' the column 4 and column 5 checks with And, so both must hold.
            If myGlobalData.f2.fCourseIsResolved(a21, 2) And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(a21) And aa1 = 0) And _
                myGlobalData.f2.fNotToLoseAdvantage(i6, i12, -1, 0) And _
                (myGlobalData.f2.fNotToLoseAdvantage(i7, i12, -1, 0) And Not myGlobalData.f2.fPosRoundPos(i7, i6) And myGlobalData.f2.fNotToLoseAdvantage(i8, i12, -1, 0) And Not myGlobalData.f2.fPosRoundPos(i8, i6)) And Not myGlobalData.f2.fCheck_FineTuning_3_Protivnik(i7) And Not myGlobalData.f2.fCheck_FineTuning_3_Protivnik(i8) Then
                '' ******************** Сохраняем преимущество
                For jj15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    ' Only table 15 rows with the table 24 key are examined.
                    vPos = myGlobalData.vPozicIgrok15(jj15, 0)

                    Select Case vPos
                        Case a21
                            dd = myGlobalData.vPozicIgrok15(jj15, 0)

                            i15 = myGlobalData.vPozicIgrok15(jj15, 1)
                            a2 = myGlobalData.vPozicIgrok15(jj15, 2)
                            a1 = myGlobalData.vPozicIgrok15(jj15, 6)
                            aa1 = myGlobalData.vPozicIgrok15(jj15, 7)
                            i16 = myGlobalData.vPozicIgrok15(jj15, 3)
                            i23 = myGlobalData.vPozicIgrok15(jj15, 8)
                            ' Columns 1 and 2 are not screened at this step. They become keys for
                            ' the second table 15 scan, where only the partner of the linked key
                            ' is screened, as dd.
                            If i16 <> i12 And _
                                i16 <> a11 And _
                                Not myGlobalData.f2.fAdvantage_loss(a1) And _
                                Not myGlobalData.f2.fAdvantage_loss(aa1) And _
                                (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And i23 = 0) Then
                                ' A second pass over table 15 itself, limited to rows keyed by
                                ' column 1 or 2 of the row found above. jj31 indexes table 15
                                ' here.
                                For jj31 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    vPos = myGlobalData.vPozicIgrok15(jj31, 0)
                                    Select Case vPos
                                        Case i15, a2
                                        Case Else
                                            GoTo L_test20
                                    End Select

                                    a5 = myGlobalData.vPozicIgrok15(jj31, 0)
                                    i6 = myGlobalData.vPozicIgrok15(jj31, 1)
                                    i8 = myGlobalData.vPozicIgrok15(jj31, 2)
                                    a1 = myGlobalData.vPozicIgrok15(jj31, 6)
                                    aa1 = myGlobalData.vPozicIgrok15(jj31, 7)
                                    i5 = myGlobalData.vPozicIgrok15(jj31, 3)


                                    ' The linked row's column 3 must differ from the first row's
                                    ' column 3, and its columns 1, 2, 6 and 7 must pass. a1 and
                                    ' aa1 are overwritten, but the outer test that used them has
                                    ' already run for this jj15.
                                    If i16 <> i5 And _
                                          Not myGlobalData.f2.fAdvantage_loss(i6) And _
                                          Not myGlobalData.f2.fAdvantage_loss(i8) And _
                                          Not myGlobalData.f2.fAdvantage_loss(a1) And _
                                          Not myGlobalData.f2.fAdvantage_loss(aa1) Then
                                        ' dd, first set to the table 15 key, is reused as the
                                        ' partner: a linked row keyed i15 gives dd = a2 and vice
                                        ' versa. For example, i15 = 4, a2 = 6 and a row keyed 6
                                        ' give dd = 4. The Select admits only these keys, so a3
                                        ' always becomes 1.
                                        a3 = 0
                                        If a3 = 0 Then
                                            If vPos = i15 Then
                                                dd = a2
                                                a3 = 1
                                            End If
                                        End If
                                        If a3 = 0 Then
                                            If vPos = a2 Then
                                                dd = i15
                                                a3 = 1
                                            End If
                                        End If
                                        If a3 = 1 Then
                                            If Not myGlobalData.f2.fAdvantage_loss(dd) Then

                                                ' As the last check, no myGlobalData.Protivnik
                                                ' symbol may be counted within radius 1 of the key.
                                                If myGlobalData.f2.fCountSymbolsInRadius(a21, 1, myGlobalData.Protivnik) = 0 Then
                                                    myGlobalData.vPozicIgrok = a21
                                                    vFlag3 = 1
                                                    Return
                                                End If
                                            End If
                                        End If
                                    End If
L_test20:
                                Next jj31
                            End If
                    End Select
                Next jj15
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Looks for a key that appears in two Protivnik table 24 rows whose columns 2 and 3 share no
    ''' value, and chooses that key.
    ''' </summary>
    Private Sub f3_3_Overlapping()
        Dim i5, i6, i12, i7, i8, a1, a2, a21, aa1, i16, a11, i9, vPos As Integer

        ' In this routine a21 and a11 are row indexes, not keys. a1 holds the outer row's key, and
        ' i12 and i16 hold its columns 2 and 3.
        For a21 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            i6 = myGlobalData.vPozicProtivnik24(a21, 1)
            i7 = myGlobalData.vPozicProtivnik24(a21, 4)
            i8 = myGlobalData.vPozicProtivnik24(a21, 5)

            i12 = myGlobalData.vPozicProtivnik24(a21, 2)
            i16 = myGlobalData.vPozicProtivnik24(a21, 3)

            a1 = myGlobalData.vPozicProtivnik24(a21, 0)

            If True Then
                ' The inner scan includes the outer row itself, which can never match because its
                ' column 2 equals i12, so a match needs two distinct rows. For example, rows keyed
                ' 7 holding (3,4) and (1,2) choose 7, while (3,4) and (4,8) share 4 and are
                ' skipped.
                For a11 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                    vPos = myGlobalData.vPozicProtivnik24(a11, 0)
                    Select Case vPos
                        Case a1
                            aa1 = myGlobalData.vPozicProtivnik24(a11, 1)
                            a2 = myGlobalData.vPozicProtivnik24(a11, 4)
                            i5 = myGlobalData.vPozicProtivnik24(a11, 5)
                            i6 = myGlobalData.vPozicProtivnik24(a11, 2)
                            i7 = myGlobalData.vPozicProtivnik24(a11, 3)
                            i9 = myGlobalData.vPozicProtivnik24(a11, 0)

                            ' All four cross inequalities must hold. A row repeating the outer
                            ' row's columns 2 and 3, even in swapped order, therefore fails.
                            If i6 <> i12 And i6 <> i16 And _
                                i7 <> i12 And i7 <> i16 Then
                                ' The outer loop runs in row order and returns on the first
                                ' disjoint pair, so the chosen key belongs to the earliest outer
                                ' row that has such a partner.
                                myGlobalData.vPozicIgrok = a1
                                vFlag3 = 1
                                Return
                            End If
                    End Select
                Next a11
            End If
        Next a21

    End Sub

End Class
