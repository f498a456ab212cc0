' Picks a move for the current side through a fixed chain of table lookups, and stops at the first
' candidate that clears every test. On success it writes the candidate to vPozicIgrok and sets
' vFlag3 to 1. With n = 2 it walks the player's tables vPozicIgrok20 and vPozicIgrok15; with n = 1
' it walks the opponent's tables vPozicProtivnik20 and vPozicProtivnik15 in two passes; any other
' n does nothing. In each branch a 20-table row gives a cell and its partner, the 15-table row for
' that cell gives two linked cells, each linked cell's own 15-table row gives a further pair, and
' the 20-table is scanned again for rows keyed by that pair. When no candidate passes, vPozicIgrok
' and vFlag3 are left as they were, so callers must check vFlag3 to know whether a move was
' chosen.
Partial Public Class myPriv1
    ''' <summary>
    ''' n picks the side whose tables are searched: 2 for the player's, 1 for the opponent's. The
    ''' result is the pair vPozicIgrok and vFlag3, and each Return below leaves right after setting
    ''' both, so no later row or rule is tried.
    ''' </summary>
    Private Sub fCombo162(ByVal n As Integer)
        'правила выбора ходов (набор правил)
        'вырезание 2-го прилегающего поля

        Dim i, j, k, l, vklad1, vklad2, vklad3, vklad4 As Integer
        Dim m, m2, n2, vklad5, vklad6, vklad7, vklad8 As Integer
        Dim a, x, z, a2, x2, z2 As Integer
        Dim y, y2 As Integer
        Dim u, u2 As Integer
        Dim b, w, b2, w2 As Integer
        Dim v, v2 As Integer
        Dim s, s2 As Integer
        Dim r, r2 As Integer
        Dim p, p2 As Integer
        Dim q, q2 As Integer
        Dim i2, se_2 As Integer

        ' Player branch: every test here uses fAdvantage_loss, and the move is always column 0 of
        ' a vPozicIgrok20 row.
        If n = 2 Then
            'если 2-е поля прилегают к полю k
            For i = 0 To vNumPozicIgrok20 - 1
                ' Column 0 is the starting cell x and column 1 its partner b; of the values read
                ' here, only these two take part in the tests below.
                x = vPozicIgrok20(i, 0) : b = vPozicIgrok20(i, 1) : s = vPozicIgrok20(i, 3) : v = vPozicIgrok20(i, 4)
                y = vPozicIgrok20(i, 5)
                ' A row whose pair fails fPosRoundPos, or whose partner b passes fAdvantage_loss,
                ' is skipped before any 15-table scan.
                If f2.fPosRoundPos(x, b) And Not f2.fAdvantage_loss(b) Then
                    For k = 0 To vNumPozicIgrok15 - 1
                        z = vPozicIgrok15(k, 0)
                        ' Select Case evaluates z once, so the inner loops may overwrite z without
                        ' changing which case was taken; the k loop reloads z at its next step.
                        Select Case z
                            Case x
                                ' From the 15-table row keyed by x, columns 1 and 2 are the two
                                ' linked cells and column 3 is a value used to exclude rows below.
                                ' Columns 6 and 7 are two more cells that must not pass
                                ' fAdvantage_loss.
                                vklad1 = vPozicIgrok15(k, 0) : vklad2 = vPozicIgrok15(k, 1) : vklad3 = vPozicIgrok15(k, 2)
                                vklad7 = vPozicIgrok15(k, 6) : vklad8 = vPozicIgrok15(k, 7) : vklad4 = vPozicIgrok15(k, 3)

                                ' If either extra cell of x's row passes fAdvantage_loss, the
                                ' whole linked-cell search for this row is skipped.
                                If Not f2.fAdvantage_loss(vklad7) And Not f2.fAdvantage_loss(vklad8) Then
                                    ' A second scan of the same table finds the row of each linked
                                    ' cell; a row keyed by a value equal to both vklad2 and vklad3
                                    ' still matches only once.
                                    For l = 0 To vNumPozicIgrok15 - 1
                                        z = vPozicIgrok15(l, 0)
                                        Select Case (z)
                                            Case (vklad2), (vklad3)
                                                vklad5 = vPozicIgrok15(l, 0) : vklad6 = vPozicIgrok15(l, 1) : p2 = vPozicIgrok15(l, 2)
                                                n2 = vPozicIgrok15(l, 6) : q2 = vPozicIgrok15(l, 7) : m2 = vPozicIgrok15(l, 3)

                                                ' A linked row is kept only if its column 3 differs
                                                ' from that of x's row (5 against 5 rejects it) and
                                                ' its columns 6 and 7 both fail fAdvantage_loss.
                                                If m2 <> vklad4 And Not f2.fAdvantage_loss(n2) And Not f2.fAdvantage_loss(q2) Then

                                                    ' j marks that a linked cell matched, and a2 takes
                                                    ' the other linked cell; when vklad2 equals vklad3
                                                    ' the first test wins, so a2 is then that same
                                                    ' value.
                                                    j = 0

                                                    If j = 0 Then
                                                        If z = vklad2 Then a2 = vklad3 : j = 1
                                                    End If

                                                    If j = 0 Then
                                                        If z = vklad3 Then a2 = vklad2 : j = 1
                                                    End If

                                                    If j = 1 Then

                                                        If True Then
                                                            ' A third scan looks for 20-table rows keyed by
                                                            ' either value of the linked cell's own pair, vklad6
                                                            ' or p2.
                                                            For m = 0 To vNumPozicIgrok20 - 1
                                                                z = vPozicIgrok20(m, 0)
                                                                Select Case z

                                                                    Case (vklad6), (p2)

                                                                        x2 = vPozicIgrok20(m, 0) : b2 = vPozicIgrok20(m, 1)
                                                                        s2 = vPozicIgrok20(m, 3) : v2 = vPozicIgrok20(m, 4)
                                                                        y2 = vPozicIgrok20(m, 5)
                                                                        ' A row holding the starting pair in either order
                                                                        ' (x=7, b=9 or x=9, b=7) is left by Exit Select, and
                                                                        ' the For m loop moves on to the next row.
                                                                        If (x2 = x And b2 = b) Or (x2 = b And b2 = x) Then Exit Select
                                                                        ' The new partner b2 must differ from both extra
                                                                        ' cells of x's row, must pass fPosRoundPos with x2,
                                                                        ' and must pass fNotToLoseAdvantage with the fixed
                                                                        ' arguments -1, -1, 1.
                                                                        If (vklad7 <> b2) And (vklad8 <> b2) And f2.fPosRoundPos(x2, b2) And f2.fNotToLoseAdvantage(b2, -1, -1, 1) Then
                                                                            ' r2 becomes the other half of the pair: with vklad6
                                                                            ' = 14 and p2 = 21, a row keyed 14 gives r2 = 21 and
                                                                            ' a row keyed 21 gives r2 = 14.
                                                                            i2 = 0
                                                                            If i2 = 0 Then
                                                                                If z = vklad6 Then r2 = p2 : i2 = 1
                                                                            End If

                                                                            If i2 = 0 Then
                                                                                If z = p2 Then r2 = vklad6 : i2 = 1
                                                                            End If
                                                                            If i2 = 1 Then
                                                                                If Not f2.fAdvantage_loss(r2) Then
                                                                                    ' Last gate: fCourseIsResolved_2 must accept x2 for
                                                                                    ' this n. When Igrok is "+", x2 must also fail
                                                                                    ' fCheck_DangerousCagesAtDagger; with Igrok "0" that
                                                                                    ' check is skipped, and any other Igrok value
                                                                                    ' rejects every candidate.
                                                                                    If f2.fCourseIsResolved_2(x2, n) = True And _
                                                                                               ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(x2)) Or Igrok = "0") Then

                                                                                        ' The chosen move is the start cell x2 of the
                                                                                        ' matching 20-table row.
                                                                                        vPozicIgrok = x2
                                                                                        vFlag3 = 1 : Return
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

        ' Opponent branch: the same chain of lookups on the vPozicProtivnik tables, with
        ' fAdvantage_prize_4Z in place of fAdvantage_loss.
        If n = 1 Then
            ' se_2 counts passes over the whole search: pass 0 may only pick vklad6 or p2, and
            ' pass 1 may only pick x2. So a vklad6 or p2 found in any row wins over an x2 found in
            ' an earlier row.
            se_2 = 0
            Do
                For i = 0 To vNumPozicProtivnik20 - 1
                    x = vPozicProtivnik20(i, 0) : b = vPozicProtivnik20(i, 1) : s = vPozicProtivnik20(i, 3) : v = vPozicProtivnik20(i, 4)
                    y = vPozicProtivnik20(i, 5)
                    ' The starting pair is filtered as in the player branch, but b must fail
                    ' fAdvantage_prize_4Z.
                    If f2.fPosRoundPos(x, b) And Not f2.fAdvantage_prize_4Z(b) Then
                        For k = 0 To vNumPozicProtivnik15 - 1
                            z = vPozicProtivnik15(k, 0)
                            Select Case z
                                Case x
                                    vklad1 = vPozicProtivnik15(k, 0) : vklad2 = vPozicProtivnik15(k, 1) : vklad3 = vPozicProtivnik15(k, 2)
                                    vklad7 = vPozicProtivnik15(k, 6) : vklad8 = vPozicProtivnik15(k, 7) : vklad4 = vPozicProtivnik15(k, 3)

                                    If Not f2.fAdvantage_prize_4Z(vklad7) And Not f2.fAdvantage_prize_4Z(vklad8) Then

                                        For l = 0 To vNumPozicProtivnik15 - 1
                                            z = vPozicProtivnik15(l, 0)
                                            Select Case (z)
                                                Case (vklad2), (vklad3)
                                                    vklad5 = vPozicProtivnik15(l, 0) : vklad6 = vPozicProtivnik15(l, 1) : p2 = vPozicProtivnik15(l, 2)
                                                    n2 = vPozicProtivnik15(l, 6) : q2 = vPozicProtivnik15(l, 7) : m2 = vPozicProtivnik15(l, 3)

                                                    ' This filter matches the one in the player branch,
                                                    ' with fAdvantage_prize_4Z as the rejecting test.
                                                    If m2 <> vklad4 And Not f2.fAdvantage_prize_4Z(n2) And Not f2.fAdvantage_prize_4Z(q2) Then

                                                        j = 0

                                                        If j = 0 Then
                                                            If z = vklad2 Then a2 = vklad3 : j = 1
                                                        End If

                                                        If j = 0 Then
                                                            If z = vklad3 Then a2 = vklad2 : j = 1
                                                        End If

                                                        If j = 1 Then

                                                            If True Then
                                                                For m = 0 To vNumPozicProtivnik20 - 1
                                                                    z = vPozicProtivnik20(m, 0)
                                                                    Select Case z

                                                                        Case (vklad6), (p2)

                                                                            x2 = vPozicProtivnik20(m, 0) : b2 = vPozicProtivnik20(m, 1)
                                                                            s2 = vPozicProtivnik20(m, 3) : v2 = vPozicProtivnik20(m, 4)
                                                                            y2 = vPozicProtivnik20(m, 5)
                                                                            If (x2 = x And b2 = b) Or (x2 = b And b2 = x) Then Exit Select
                                                                            ' The exclusions match the player branch, except
                                                                            ' that b2 must fail fAdvantage_prize with the
                                                                            ' arguments -1, -1, 1.
                                                                            If (vklad7 <> b2) And (vklad8 <> b2) And f2.fPosRoundPos(x2, b2) And Not f2.fAdvantage_prize(b2, -1, -1, 1) Then
                                                                                i2 = 0
                                                                                If i2 = 0 Then
                                                                                    If z = vklad6 Then r2 = p2 : i2 = 1
                                                                                End If

                                                                                If i2 = 0 Then
                                                                                    If z = p2 Then r2 = vklad6 : i2 = 1
                                                                                End If

                                                                                If i2 = 1 Then
                                                                                    If Not f2.fAdvantage_prize_4Z(r2) Then
                                                                                        If se_2 = 0 Then
                                                                                            ' On the first pass vklad6 is tried before p2. Each
                                                                                            ' must pass fCheck_FineTuning2_3_Protivnik, be
                                                                                            ' accepted by fCourseIsResolved_2 both for n (here
                                                                                            ' 1) and for 2, and meet the same Igrok test as in
                                                                                            ' the player branch.
                                                                                            If f2.fCheck_FineTuning2_3_Protivnik(vklad6) = True And f2.fCourseIsResolved_2(vklad6, n) = True And f2.fCourseIsResolved_2(vklad6, 2) = True And
                                                                                               ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vklad6)) Or Igrok = "0") Then

                                                                                                vPozicIgrok = vklad6
                                                                                                vFlag3 = 1 : Return
                                                                                            End If
                                                                                            ' p2 is reached only if vklad6 failed; if both fail,
                                                                                            ' the m loop goes on to the next row.
                                                                                            If f2.fCheck_FineTuning2_3_Protivnik(p2) = True And f2.fCourseIsResolved_2(p2, n) = True And f2.fCourseIsResolved_2(p2, 2) = True And
                                                                                               ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(p2)) Or Igrok = "0") Then

                                                                                                vPozicIgrok = p2
                                                                                                vFlag3 = 1 : Return
                                                                                            End If
                                                                                        End If

                                                                                        ' Second pass: x2 itself is the candidate, checked
                                                                                        ' by fCourseIsResolved_2 for n and for 2 but not by
                                                                                        ' fCheck_FineTuning2_3_Protivnik.
                                                                                        If se_2 = 1 Then

                                                                                            If f2.fCourseIsResolved_2(x2, n) = True And f2.fCourseIsResolved_2(x2, 2) = True And
                                                                                               ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(x2)) Or Igrok = "0") Then

                                                                                                vPozicIgrok = x2
                                                                                                vFlag3 = 1 : Return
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
                            End Select
                        Next

                    End If
                Next

                ' After a first full pass with no move, se_2 becomes 1 and the Do loop repeats the
                ' scan once; after the second pass it exits, so the scan runs at most twice.
                If se_2 = 0 Then
                    se_2 = se_2 + 1
                Else
                    Exit Do
                End If
            Loop
        End If


    End Sub
End Class
