Partial Public Class myPriv1

    ''' <summary>
    ''' Searches the opponent tables for a chain that links a 30-cell to a 20-row, to a 15-row, to
    ''' two more 15-rows through columns 1 and 2, and finally to a further 20-row. When such a chain
    ''' exists, that 30-cell is chosen. Empty tables mean no loop runs and nothing is set.
    ''' </summary>
    Private Sub fProtection_4_Combo46()
        '****** Защиты 4 от Треть + Роб + прорыв оста - в этом Долгожданном прорыве белых 4-ых - Прорыв белых 4-ых - Прорыв белых четвертых ***
        '****** + обещание
        Dim a41 As Int32
        Dim k3, d3, z3, z33, z44, z5, z66 As Int32
        Dim zz3, zz33, zz44, zz7, zz88, zz77 As Int32
        Dim zzz3, zzz33, zzz44, zzz7, zzz88, zzz77, ddd3 As Int32
        Dim zzzz3, zzzzz33, zzzzz44, zzzzz5, zzzzz66, b44, e33 As Int32
        ' Each 30-cell k3 is tried in table order, and only 20-rows whose column 0 equals k3 go
        ' further.
        For a14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            k3 = myGlobalData.vPozicProtivnik30(a14, 0)
            For a18 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                d3 = myGlobalData.vPozicProtivnik20(a18, 0)
                Select Case d3
                    Case k3
                        z3 = myGlobalData.vPozicProtivnik20(a18, 0) : z33 = myGlobalData.vPozicProtivnik20(a18, 1)
                        z44 = myGlobalData.vPozicProtivnik20(a18, 3) : z5 = myGlobalData.vPozicProtivnik20(a18, 4) : z66 = myGlobalData.vPozicProtivnik20(a18, 5)
                        ' And binds tighter than Or, so the bracket reads (A And B And C) Or (Not
                        ' A And (Not B Or Not C)), with A = fPosRoundPos(z3, z33), B = (z44, z5)
                        ' and C = (z5, z66). The row passes only when A equals (B And C). For
                        ' example, A true, B true, C false fails, while A false, B true, C false
                        ' passes. And does not short-circuit, so every f2 call in this condition
                        ' runs even when an earlier term already decides it.
                        If Not myGlobalData.f2.fAdvantage_prize(z33, -1, -1, 1) And (myGlobalData.f2.fPosRoundPos(z3, z33) And myGlobalData.f2.fPosRoundPos(z44, z5) And myGlobalData.f2.fPosRoundPos(z5, z66) _
                        Or Not myGlobalData.f2.fPosRoundPos(z3, z33) And (Not myGlobalData.f2.fPosRoundPos(z44, z5) Or Not myGlobalData.f2.fPosRoundPos(z5, z66))) Then
                            ' Only 15-rows whose column 0 is the same cell z3 are followed.
                            For a17 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                d3 = myGlobalData.vPozicProtivnik15(a17, 0)
                                Select Case d3
                                    Case z3
                                        zz3 = myGlobalData.vPozicProtivnik15(a17, 0) : zz33 = myGlobalData.vPozicProtivnik15(a17, 1) : zz44 = myGlobalData.vPozicProtivnik15(a17, 2)
                                        zz7 = myGlobalData.vPozicProtivnik15(a17, 6) : zz88 = myGlobalData.vPozicProtivnik15(a17, 7) : zz77 = myGlobalData.vPozicProtivnik15(a17, 3)
                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(zz7) And Not myGlobalData.f2.fAdvantage_prize_4Z(zz88) Then
                                            ' The second 15-row must start on zz33 or zz44. If
                                            ' either of those equals z3, this can be the same row
                                            ' as the first one.
                                            For a15 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                d3 = myGlobalData.vPozicProtivnik15(a15, 0)
                                                Select Case d3
                                                    Case zz33, zz44
                                                        zzz3 = myGlobalData.vPozicProtivnik15(a15, 0) : zzz33 = myGlobalData.vPozicProtivnik15(a15, 1) : zzz44 = myGlobalData.vPozicProtivnik15(a15, 2)
                                                        zzz7 = myGlobalData.vPozicProtivnik15(a15, 6) : zzz88 = myGlobalData.vPozicProtivnik15(a15, 7) : zzz77 = myGlobalData.vPozicProtivnik15(a15, 3)
                                                        ' The two 15-rows must differ in column 3. Columns 6
                                                        ' and 7 of this row must also be clear under
                                                        ' fAdvantage_prize_4Z, like those of the first
                                                        ' 15-row.
                                                        If zzz77 <> zz77 And Not myGlobalData.f2.fAdvantage_prize_4Z(zzz7) And Not myGlobalData.f2.fAdvantage_prize_4Z(zzz88) Then
                                                            a41 = 0
                                                            ' Picks the partner of d3 within the pair (zz33,
                                                            ' zz44). For example, zz33 = 5, zz44 = 9 and d3 = 9
                                                            ' gives ddd3 = 5. If zz33 equals zz44, the first
                                                            ' test wins and ddd3 is that same cell. Checking a41
                                                            ' before the second Select stops a second overwrite.
                                                            If a41 = 0 Then
                                                                ' d3 still holds the column 0 value just read in the
                                                                ' a15 loop, because the a22 loop that reuses d3 has
                                                                ' not started yet.
                                                                Select Case d3
                                                                    Case zz33
                                                                        ddd3 = zz44 : a41 = 1
                                                                End Select
                                                            End If
                                                            If a41 = 0 Then
                                                                Select Case d3
                                                                    Case zz44
                                                                        ddd3 = zz33 : a41 = 1
                                                                End Select
                                                            End If
                                                            If a41 = 1 Then
                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(ddd3) Then
                                                                    ' The last 20-row must start on zzz33 or zzz44, the
                                                                    ' other side of the second 15-row.
                                                                    For a22 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                        d3 = myGlobalData.vPozicProtivnik20(a22, 0)
                                                                        Select Case d3
                                                                            Case zzz33, zzz44
                                                                                zzzz3 = myGlobalData.vPozicProtivnik20(a22, 1)
                                                                                zzzzz33 = myGlobalData.vPozicProtivnik20(a22, 0)
                                                                                zzzzz44 = myGlobalData.vPozicProtivnik20(a22, 3) : zzzzz5 = myGlobalData.vPozicProtivnik20(a22, 4) : zzzzz66 = myGlobalData.vPozicProtivnik20(a22, 5)
                                                                                ' And binds before Or, so this matches a row holding
                                                                                ' the same two cells as the first 20-row, in either
                                                                                ' order. For example, (7, 3) matches z3 = 3, z33 =
                                                                                ' 7. The empty Then branch skips that row, so the
                                                                                ' second link cannot reuse the first.
                                                                                If zzzz3 = z3 And zzzzz33 = z33 Or zzzzz33 = z3 And zzzz3 = z33 Then

                                                                                Else
                                                                                    ' Columns 3 to 5 are checked as one set against
                                                                                    ' zzz77, so the order in which they are loaded does
                                                                                    ' not matter.
                                                                                    If zzz77 <> zzzzz44 And zzz77 <> zzzzz5 And zzz77 <> zzzzz66 And Not myGlobalData.f2.fAdvantage_prize_4Z(zzzz3) Then
                                                                                        b44 = 0
                                                                                        ' Same partner rule as a41, applied to (zzz33,
                                                                                        ' zzz44): e33 becomes the cell of the pair that is
                                                                                        ' not d3.
                                                                                        If b44 = 0 Then
                                                                                            Select Case d3
                                                                                                Case zzz33
                                                                                                    e33 = zzz44 : b44 = 1
                                                                                            End Select
                                                                                        End If
                                                                                        If b44 = 0 Then
                                                                                            Select Case d3
                                                                                                Case zzz44
                                                                                                    e33 = zzz33 : b44 = 1
                                                                                            End Select
                                                                                        End If
                                                                                        If b44 = 1 Then
                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(e33) Then
                                                                                                ' The move is zz3, the column 0 cell of the first
                                                                                                ' 15-row, which equals z3 and k3. It is not the
                                                                                                ' 20-row cell that completed the chain.
                                                                                                myGlobalData.vPozicIgrok = zz3
                                                                                                ' The first complete chain wins. The row order of
                                                                                                ' the tables therefore decides which move is chosen
                                                                                                ' when several chains qualify.
                                                                                                vFlag3 = 1 : Exit Sub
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
                                End Select
                            Next
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs the same chain of 20-row, 15-row, 15-row and 20-row without the 30-table and
    ''' fPosRoundPos filters. n = 2 scans the player tables and tests cells with fAdvantage_loss. n
    ''' = 1 scans the opponent tables and tests them with fAdvantage_prize_4Z. Any other n does
    ''' nothing.
    ''' </summary>
    Private Sub fCombo46(ByVal n As Int32)
        '*** Долгожданный прорыв белых четвертых - Прорыв белых 4-ых - Прорыв белых четвертых - Прорыв белых четвертых ***
        Dim d3, z3, z33, z44, z5, z66 As Int32
        Dim zz3, zz33, zz44, zz7, zz88, zz77 As Int32
        Dim zzz3, zzz33, zzz44, zzz7, zzz88, zzz77 As Int32
        Dim b43, zzzzzz3, a41, ddd3 As Int32
        Dim zzzz3, zzzzz33, zzzzz44, zzzzz5, zzzzz66, b44, e33 As Int32
        ' The player block runs first. If it finds a move it exits, and the opponent block is
        ' never reached.
        If n = 2 Then
            For a18 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                z3 = myGlobalData.vPozicIgrok20(a18, 0)
                z33 = myGlobalData.vPozicIgrok20(a18, 1)
                z44 = myGlobalData.vPozicIgrok20(a18, 3) : z5 = myGlobalData.vPozicIgrok20(a18, 4) : z66 = myGlobalData.vPozicIgrok20(a18, 5)
                If Not myGlobalData.f2.fAdvantage_loss(z33) Then
                    For a17 As Int32 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        d3 = myGlobalData.vPozicIgrok15(a17, 0)
                        Select Case d3
                            Case z3
                                zz3 = myGlobalData.vPozicIgrok15(a17, 0) : zz33 = myGlobalData.vPozicIgrok15(a17, 1) : zz44 = myGlobalData.vPozicIgrok15(a17, 2)
                                zz7 = myGlobalData.vPozicIgrok15(a17, 6) : zz88 = myGlobalData.vPozicIgrok15(a17, 7) : zz77 = myGlobalData.vPozicIgrok15(a17, 3)
                                ' Unlike fProtection_4_Combo46, column 3 of the 15-row must also
                                ' differ from columns 3 to 5 of the first 20-row.
                                If zz77 <> z44 And zz77 <> z5 And zz77 <> z66 And Not myGlobalData.f2.fAdvantage_loss(zz7) And Not myGlobalData.f2.fAdvantage_loss(zz88) Then
                                    For a15 As Int32 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        d3 = myGlobalData.vPozicIgrok15(a15, 0)
                                        Select Case d3
                                            Case zz33, zz44
                                                zzz3 = myGlobalData.vPozicIgrok15(a15, 0) : zzz33 = myGlobalData.vPozicIgrok15(a15, 1) : zzz44 = myGlobalData.vPozicIgrok15(a15, 2)
                                                zzz7 = myGlobalData.vPozicIgrok15(a15, 6) : zzz88 = myGlobalData.vPozicIgrok15(a15, 7) : zzz77 = myGlobalData.vPozicIgrok15(a15, 3)

                                                ' Column 3 must differ between the two 15-rows, and
                                                ' columns 6 and 7 of the second row must be clear.
                                                If zzz77 <> zz77 And Not myGlobalData.f2.fAdvantage_loss(zzz7) And Not myGlobalData.f2.fAdvantage_loss(zzz88) Then
                                                    b43 = 0
                                                    ' Picks the partner of d3 in (zz33, zz44). If the
                                                    ' two are equal, the first test wins.
                                                    If b43 = 0 Then
                                                        Select Case d3
                                                            Case zz33
                                                                zzzzzz3 = zz44 : b43 = 1
                                                        End Select
                                                    End If
                                                    If b43 = 0 Then
                                                        Select Case d3
                                                            Case zz44
                                                                zzzzzz3 = zz33 : b43 = 1
                                                        End Select
                                                    End If
                                                    If b43 = 1 Then
                                                        If Not myGlobalData.f2.fAdvantage_loss(zzzzzz3) Then
                                                            For a22 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                d3 = myGlobalData.vPozicIgrok20(a22, 0)
                                                                Select Case d3
                                                                    Case zzz33, zzz44
                                                                        zzzz3 = myGlobalData.vPozicIgrok20(a22, 1)
                                                                        zzzzz5 = myGlobalData.vPozicIgrok20(a22, 3) : zzzzz44 = myGlobalData.vPozicIgrok20(a22, 4) : zzzzz66 = myGlobalData.vPozicIgrok20(a22, 5)
                                                                        zzzzz33 = myGlobalData.vPozicIgrok20(a22, 0)
                                                                        ' Skips a 20-row holding the same pair as the first
                                                                        ' 20-row in either order, because And binds before
                                                                        ' Or.
                                                                        If zzzz3 = z3 And zzzzz33 = z33 Or zzzzz33 = z3 And zzzz3 = z33 Then
                                                                        Else
                                                                            ' Here column 3 loads into zzzzz5 and column 4 into
                                                                            ' zzzzz44. All three are compared as one set, so the
                                                                            ' result is the same as in fProtection_4_Combo46.
                                                                            If zzz77 <> zzzzz5 And zzz77 <> zzzzz44 And zzz77 <> zzzzz66 And Not myGlobalData.f2.fAdvantage_loss(zzzz3) Then
                                                                                b44 = 0
                                                                                If b44 = 0 Then
                                                                                    Select Case d3
                                                                                        Case zzz33
                                                                                            e33 = zzz44 : b44 = 1
                                                                                    End Select
                                                                                End If
                                                                                If b44 = 0 Then
                                                                                    Select Case d3
                                                                                        Case zzz44
                                                                                            e33 = zzz33 : b44 = 1
                                                                                    End Select
                                                                                End If
                                                                                If b44 = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_loss(e33) Then
                                                                                        ' The move is d3, the column 0 cell of the last
                                                                                        ' 20-row, which is zzz33 or zzz44.
                                                                                        ' fProtection_4_Combo46 answers with the chain start
                                                                                        ' instead.
                                                                                        myGlobalData.vPozicIgrok = d3
                                                                                        vFlag3 = 1 : Exit Sub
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
                        End Select
                    Next
                End If
            Next
        End If
        ' Mirror of the n = 2 block on the opponent tables, with fAdvantage_prize_4Z in place of
        ' fAdvantage_loss. The column layout is the same.
        If n = 1 Then
            For a18 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                z3 = myGlobalData.vPozicProtivnik20(a18, 0)
                z33 = myGlobalData.vPozicProtivnik20(a18, 1)
                z44 = myGlobalData.vPozicProtivnik20(a18, 3) : z5 = myGlobalData.vPozicProtivnik20(a18, 4) : z66 = myGlobalData.vPozicProtivnik20(a18, 5)
                If Not myGlobalData.f2.fAdvantage_prize_4Z(z33) Then
                    For a17 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        d3 = myGlobalData.vPozicProtivnik15(a17, 0)
                        Select Case d3
                            Case z3
                                zz3 = myGlobalData.vPozicProtivnik15(a17, 0) : zz33 = myGlobalData.vPozicProtivnik15(a17, 1) : zz44 = myGlobalData.vPozicProtivnik15(a17, 2)
                                zz7 = myGlobalData.vPozicProtivnik15(a17, 6) : zz88 = myGlobalData.vPozicProtivnik15(a17, 7) : zz77 = myGlobalData.vPozicProtivnik15(a17, 3)
                                If zz77 <> z44 And zz77 <> z5 And zz77 <> z66 And Not myGlobalData.f2.fAdvantage_prize_4Z(zz7) And Not myGlobalData.f2.fAdvantage_prize_4Z(zz88) Then
                                    For a15 As Int32 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        d3 = myGlobalData.vPozicProtivnik15(a15, 0)
                                        Select Case d3
                                            Case zz33, zz44
                                                zzz3 = myGlobalData.vPozicProtivnik15(a15, 0) : zzz33 = myGlobalData.vPozicProtivnik15(a15, 1) : zzz44 = myGlobalData.vPozicProtivnik15(a15, 2)
                                                zzz7 = myGlobalData.vPozicProtivnik15(a15, 6) : zzz88 = myGlobalData.vPozicProtivnik15(a15, 7) : zzz77 = myGlobalData.vPozicProtivnik15(a15, 3)
                                                If zzz77 <> zz77 And Not myGlobalData.f2.fAdvantage_prize_4Z(zzz7) And Not myGlobalData.f2.fAdvantage_prize_4Z(zzz88) Then
                                                    a41 = 0
                                                    If a41 = 0 Then
                                                        Select Case d3
                                                            Case zz33
                                                                ddd3 = zz44 : a41 = 1
                                                        End Select
                                                    End If
                                                    If a41 = 0 Then
                                                        Select Case d3
                                                            Case zz44
                                                                ddd3 = zz33 : a41 = 1
                                                        End Select
                                                    End If
                                                    If a41 = 1 Then
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(ddd3) Then
                                                            For a22 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                d3 = myGlobalData.vPozicProtivnik20(a22, 0)
                                                                Select Case d3
                                                                    Case zzz33, zzz44
                                                                        zzzz3 = myGlobalData.vPozicProtivnik20(a22, 1)
                                                                        zzzzz5 = myGlobalData.vPozicProtivnik20(a22, 3) : zzzzz44 = myGlobalData.vPozicProtivnik20(a22, 4) : zzzzz66 = myGlobalData.vPozicProtivnik20(a22, 5)
                                                                        zzzzz33 = myGlobalData.vPozicProtivnik20(a22, 0)
                                                                        If zzzz3 = z3 And zzzzz33 = z33 Or zzzzz33 = z3 And zzzz3 = z33 Then
                                                                        Else
                                                                            If zzz77 <> zzzzz5 And zzz77 <> zzzzz44 And zzz77 <> zzzzz66 And Not myGlobalData.f2.fAdvantage_prize_4Z(zzzz3) Then
                                                                                b44 = 0
                                                                                If b44 = 0 Then
                                                                                    Select Case d3
                                                                                        Case zzz33
                                                                                            e33 = zzz44 : b44 = 1
                                                                                    End Select
                                                                                End If
                                                                                If b44 = 0 Then
                                                                                    Select Case d3
                                                                                        Case zzz44
                                                                                            e33 = zzz33 : b44 = 1
                                                                                    End Select
                                                                                End If
                                                                                If b44 = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(e33) Then
                                                                                        ' As in the player block, the chosen cell is the
                                                                                        ' start of the last 20-row.
                                                                                        myGlobalData.vPozicIgrok = d3
                                                                                        vFlag3 = 1 : Exit Sub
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
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Takes an opponent 30-cell that also starts a player 20-row when fNotToLoseAdvantage holds
    ''' for that row's column 1.
    ''' </summary>
    Private Sub fProtection_4Protivnik_4ZIgrok()
        '*** айкью Треть на Прорыве 4-ых со смертью ***
        Dim k3, z3, z33 As Int32
        For a14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            k3 = myGlobalData.vPozicProtivnik30(a14, 0)
            For a22 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                z3 = myGlobalData.vPozicIgrok20(a22, 0)
                ' z3 is reused below for the 35-list values. It is reloaded on each a22 pass, so
                ' this comparison always sees the 20-row cell.
                If z3 = k3 Then
                    z33 = myGlobalData.vPozicIgrok20(a22, 1)
                    If myGlobalData.f2.fNotToLoseAdvantage(z33, -1, -1, 0) Then
                        ' When the opponent 35 count is zero, k3 is taken at once without any list
                        ' check. Otherwise the loop below runs over vNumPozicIgrok35 entries of
                        ' vPozicIgrok35, and k3 must appear there.
                        If myGlobalData.vNumPozicProtivnik35 = 0 Then
                            myGlobalData.vPozicIgrok = k3
                            vFlag3 = 1 : Exit Sub
                        End If
                        ' vPozicIgrok35 is one-dimensional, so each entry is a single cell
                        ' compared directly with k3.
                        For a23 As Int32 = 0 To myGlobalData.vNumPozicIgrok35 - 1
                            z3 = myGlobalData.vPozicIgrok35(a23)
                            If z3 = k3 Then
                                myGlobalData.vPozicIgrok = k3
                                vFlag3 = 1 : Exit Sub
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' For each opponent 30-cell, looks for a 47-row whose column 3 is that cell. It then follows
    ''' column 0 of that row to a 24-row, and picks the 30-cell if that 24-row's cells in columns 1,
    ''' 4 and 5 are all clear.
    ''' </summary>
    Private Sub fProtection_4_Mass47_3()
        '*** الكباش материал защита 4 от Масса, удерживающая пару оставшихся белых четвертых (+ обещание) الكباش - ум защита ***
        Dim k3, z3, z33, z1, z44, z5, z66, zz3, zz33 As Int32
        For a14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            k3 = myGlobalData.vPozicProtivnik30(a14, 0)
            For a18 As Int32 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                ' This match uses column 3 of the 47-row, not column 0. Column 0 is the link into
                ' the 24-table.
                z3 = myGlobalData.vPozicProtivnik47(a18, 3)
                Select Case z3
                    Case k3
                        z33 = myGlobalData.vPozicProtivnik47(a18, 0)
                        For a16 As Int32 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            z3 = myGlobalData.vPozicProtivnik24(a16, 0)
                            Select Case z3
                                Case z33
                                    z1 = myGlobalData.vPozicProtivnik24(a16, 1)
                                    z44 = myGlobalData.vPozicProtivnik24(a16, 4)
                                    z5 = myGlobalData.vPozicProtivnik24(a16, 5)
                                    z66 = myGlobalData.vPozicProtivnik24(a16, 2)
                                    zz3 = myGlobalData.vPozicProtivnik24(a16, 3)
                                    zz33 = myGlobalData.vPozicProtivnik24(a16, 0)
                                    ' Only columns 1, 4 and 5 decide. The other values read from
                                    ' the row above are not tested.
                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(z1) And Not myGlobalData.f2.fAdvantage_prize_4Z(z44) _
                                    And Not myGlobalData.f2.fAdvantage_prize_4Z(z5) Then
                                        ' The move is the 30-cell k3, not any cell of the 47-row
                                        ' or 24-row.
                                        myGlobalData.vPozicIgrok = k3
                                        vFlag3 = 1 : Exit Sub
                                    End If
                            End Select
                        Next
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Picks the first opponent 33-cell, in table order, for which fCourseIsResolved(k3, 1) holds
    ''' and which also starts some 47-row.
    ''' </summary>
    Private Sub fProtection_Mass33_Mass47()
        '*** на прорыве четвертых с потерей двух оставшихся белых четвертых Опять Массу в эту мощную защиту активно включена вместе с двумя четвертми на просвет:) ***
        Dim k3, z3 As Int32
        For a17 As Int32 = 0 To myGlobalData.vNumPozicProtivnik33 - 1
            k3 = myGlobalData.vPozicProtivnik33(a17)
            ' This test runs for every 33-cell before the 47-table is scanned. If it fails, that
            ' cell is never looked up.
            If myGlobalData.f2.fCourseIsResolved(k3, 1) Then
                For a22 As Int32 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                    z3 = myGlobalData.vPozicProtivnik47(a22, 0)
                    ' Only column 0 of the 47-row is compared, so one matching row is enough.
                    If z3 = k3 Then
                        myGlobalData.vPozicIgrok = k3
                        vFlag3 = 1 : Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks for a 13-row whose column 0 cell starts a clear 20-row, and whose triple in columns 3
    ''' to 5 has one cell starting a clear 20-row. One of the two remaining triple cells must then
    ''' start a 47-row whose partner is also clear. That 47-row cell is returned. n = 2 scans the
    ''' player tables with fAdvantage_loss, n = 1 the opponent tables with fAdvantage_prize_4Z, and
    ''' any other n does nothing.
    ''' </summary>
    Private Sub fCombo45(ByVal n As Int32)
        '***  *** Масса Прорыв пары оставшихся четвертых *** Массы 2КА48 и ПСМ так уж выступали, удерживая пару белых четвертых от прорыва
        Dim d3, z3, z33, z44, z5, zz3, zz33, z66, z77 As Int32
        Dim b18, zz7, zz44, b32, zz5 As Int32
        If n = 2 Then
            For a14 As Int32 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                z3 = myGlobalData.vPozicIgrok13(a14, 0)
                z33 = myGlobalData.vPozicIgrok13(a14, 3)
                z44 = myGlobalData.vPozicIgrok13(a14, 4)
                z5 = myGlobalData.vPozicIgrok13(a14, 5)
                zz3 = myGlobalData.vPozicIgrok13(a14, 6) : zz33 = myGlobalData.vPozicIgrok13(a14, 7)
                ' Columns 6 and 7 of the 13-row must both be clear before any 20-row is searched.
                If Not myGlobalData.f2.fAdvantage_loss(zz3) And Not myGlobalData.f2.fAdvantage_loss(zz33) Then
                    For a18 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        d3 = myGlobalData.vPozicIgrok20(a18, 0)
                        Select Case d3
                            Case z3
                                z66 = myGlobalData.vPozicIgrok20(a18, 1)
                                If Not myGlobalData.f2.fAdvantage_loss(z66) Then
                                    For a19 As Int32 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                        d3 = myGlobalData.vPozicIgrok20(a19, 0)
                                        Select Case d3
                                            ' d3 is the triple cell whose 20-row is being tested.
                                            ' The b18 steps below keep the other two.
                                            Case z33, z44, z5
                                                z77 = myGlobalData.vPozicIgrok20(a19, 1)
                                                If Not myGlobalData.f2.fAdvantage_loss(z77) Then
                                                    ' Splits the triple into d3 and its two partners.
                                                    ' For example, a triple (10, 11, 12) with d3 = 11
                                                    ' gives zz7 = 10 and zz44 = 12. If the triple has
                                                    ' repeated cells, the first matching case wins.
                                                    b18 = 0
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z33
                                                                zz7 = z44 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z44
                                                                zz7 = z33 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z5
                                                                zz7 = z33 : zz44 = z44 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 1 Then
                                                        ' The 47-row must start on one of the two partners
                                                        ' found above, not on the triple cell whose 20-row
                                                        ' was just tested.
                                                        For a17 As Int32 = 0 To myGlobalData.vNumPozicIgrok47 - 1
                                                            d3 = myGlobalData.vPozicIgrok47(a17, 0)
                                                            Select Case d3
                                                                Case zz7, zz44
                                                                    ' Picks the other partner. Continuing the example, a
                                                                    ' 47-row starting on 12 gives zz5 = 10, and 12 is
                                                                    ' chosen only if 10 is clear.
                                                                    b32 = 0
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz7
                                                                                zz5 = zz44 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz44
                                                                                zz5 = zz7 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 1 Then
                                                                        If Not myGlobalData.f2.fAdvantage_loss(zz5) Then
                                                                            ' The move is the 47-row start, and the first
                                                                            ' qualifying chain in table order wins.
                                                                            myGlobalData.vPozicIgrok = d3
                                                                            vFlag3 = 1 : Exit Sub
                                                                        End If
                                                                    End If

                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
        ' Mirror of the n = 2 block on the opponent 13-table, 20-table and 47-table. It runs only
        ' when n = 2 did not apply, because a move found there exits the sub.
        If n = 1 Then
            For a00 As Int32 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                z3 = myGlobalData.vPozicProtivnik13(a00, 0)
                z33 = myGlobalData.vPozicProtivnik13(a00, 3)
                z44 = myGlobalData.vPozicProtivnik13(a00, 4)
                z5 = myGlobalData.vPozicProtivnik13(a00, 5)
                zz3 = myGlobalData.vPozicProtivnik13(a00, 6) : zz33 = myGlobalData.vPozicProtivnik13(a00, 7)
                If Not myGlobalData.f2.fAdvantage_prize_4Z(zz3) And Not myGlobalData.f2.fAdvantage_prize_4Z(zz33) Then
                    For a18 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                        d3 = myGlobalData.vPozicProtivnik20(a18, 0)
                        Select Case d3
                            Case z3
                                z66 = myGlobalData.vPozicProtivnik20(a18, 1)
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(z66) Then
                                    For a19 As Int32 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                        d3 = myGlobalData.vPozicProtivnik20(a19, 0)
                                        Select Case d3
                                            Case z33, z44, z5
                                                z77 = myGlobalData.vPozicProtivnik20(a19, 1)
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(z77) Then
                                                    b18 = 0
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z33
                                                                zz7 = z44 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z44
                                                                zz7 = z33 : zz44 = z5 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 0 Then
                                                        Select Case d3
                                                            Case z5
                                                                zz7 = z33 : zz44 = z44 : b18 = 1
                                                        End Select
                                                    End If
                                                    If b18 = 1 Then
                                                        For a17 As Int32 = 0 To myGlobalData.vNumPozicProtivnik47 - 1
                                                            d3 = myGlobalData.vPozicProtivnik47(a17, 0)
                                                            Select Case d3
                                                                Case zz7, zz44
                                                                    b32 = 0
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz7
                                                                                zz5 = zz44 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 0 Then
                                                                        Select Case d3
                                                                            Case zz44
                                                                                zz5 = zz7 : b32 = 1
                                                                        End Select
                                                                    End If
                                                                    If b32 = 1 Then
                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(zz5) Then
                                                                            myGlobalData.vPozicIgrok = d3
                                                                            vFlag3 = 1 : Exit Sub
                                                                        End If
                                                                    End If

                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

End Class
