' Holds move-selection routines that scan precomputed position tables, where each table row holds
' integers and column 0 is a board position, and test every candidate with helper checks on f2.
' The first candidate that passes is written to vPozicIgrok, vFlag3 is set to 1, and the routine
' returns at once; if none passes, neither field is touched. The routines read shared state (the
' tables, their vNum counts, and the Igrok and Protivnik symbols) and write only those two fields,
' so the tables must be filled before any routine runs. Row order decides which of several valid
' candidates wins, and a caller can read vFlag3 to learn whether a move was chosen.
Partial Public Class myPriv1

    ''' <summary>
    ''' Takes the first vPozicProtivnik30 position with at least 4 Protivnik symbols within radius
    ''' 2, fewer than 3 Igrok symbols within radius 1, and at least 6 "." or "B" cells within radius
    ''' 1. Example: x11=4, y11=2, c1=5, d1=1 gives e1=6, so that position is chosen. With a count of
    ''' 0 the loop body never runs and nothing is chosen.
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize_3()
        Dim a1 As Integer, b1 As Integer, c1 As Integer, x11 As Integer, y11 As Integer, d1 As Integer, e1 As Integer
        For j = 0 To vNumPozicProtivnik30 - 1
            a1 = vPozicProtivnik30(j, 0)

            x11 = f2.fCountSymbolsInRadius(a1, 2, Protivnik)
            y11 = f2.fCountSymbolsInRadius(a1, 1, Igrok)
            c1 = f2.fCountSymbolsInRadius(a1, 1, ".")
            d1 = f2.fCountSymbolsInRadius(a1, 1, "B")
            ' Empty cells and "B" cells share one threshold, so their split does not matter; only
            ' the sum e1 is tested.
            e1 = c1 + d1
            If x11 >= 4 And y11 < 3 And e1 >= 6 Then
                ' And binds tighter than Or, so this reads as (Igrok is "+" and
                ' fCheck_DangerousCagesAtDagger returns False) or Igrok is "0". For "0" the danger
                ' result has no effect, although it is still computed because neither And nor Or
                ' short-circuits.
                If Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(a1) = False Or Igrok = "0" Then
                    vPozicIgrok = a1
                    vFlag3 = 1
                    Exit Sub
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses the same scheme as the radius-1 variant with a wider window: at least 5 Protivnik
    ''' symbols within radius 4, fewer than 3 Igrok symbols within radius 3, and at least k18 "." or
    ''' "B" cells within radius 3, followed by the same dagger rule for "+".
    ''' </summary>
    Private Sub fProtection_4_Advantage_prize_7()
        Dim a1 As Integer, b1 As Integer, c1 As Integer, x11 As Integer, y11 As Integer, d1 As Integer, e1 As Integer
        ' Threshold for the combined "." and "B" count within radius 3; e1 = 39 fails and e1 = 40
        ' passes.
        Dim k18 As Integer = 40
        For j = 0 To vNumPozicProtivnik30 - 1
            a1 = vPozicProtivnik30(j, 0)

            x11 = f2.fCountSymbolsInRadius(a1, 4, Protivnik)
            y11 = f2.fCountSymbolsInRadius(a1, 3, Igrok)
            c1 = f2.fCountSymbolsInRadius(a1, 3, ".")
            d1 = f2.fCountSymbolsInRadius(a1, 3, "B")
            e1 = c1 + d1
            If x11 >= 5 And y11 < 3 And e1 >= k18 Then
                If Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(a1) = False Or Igrok = "0" Then
                    vPozicIgrok = a1
                    vFlag3 = 1
                    Exit Sub
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' For each vPozicIgrok15 row whose columns 1, 2, 6 and 7 all pass fNotToLoseAdvantage,
    ''' requires at least two vPozicProtivnik15 rows for the same position with different column 3
    ''' values, and all four columns of each must make fAdvantage_prize return False. Only then is
    ''' the Igrok15 position chosen.
    ''' </summary>
    Private Sub f2Igrok_22Protivnik_Advantage_prize()
        Dim h44 As Integer, a1 As Integer, a2 As Integer, b1 As Integer, c1 As Integer, n11 As Integer, o11 As Integer
        Dim i23 As Integer, k22 As Integer, k23 As Integer, i13 As Integer, q13 As Integer, y12 As Integer, z12 As Integer
        For j = 0 To vNumPozicIgrok15 - 1
            a1 = vPozicIgrok15(j, 0)
            b1 = vPozicIgrok15(j, 1)
            c1 = vPozicIgrok15(j, 2)
            n11 = vPozicIgrok15(j, 6)
            o11 = vPozicIgrok15(j, 7)
            k22 = vPozicIgrok15(j, 3)
            ' All four calls run, because And does not short-circuit, and all four must return
            ' True before the opponent table is scanned.
            If f2.fNotToLoseAdvantage(b1, -1, -1, 1) And f2.fNotToLoseAdvantage(c1, -1, -1, 1) And f2.fNotToLoseAdvantage(n11, -1, -1, 1) And f2.fNotToLoseAdvantage(o11, -1, -1, 1) Then
                For j1 = 0 To vNumPozicProtivnik15 - 1
                    a2 = vPozicProtivnik15(j1, 0)

                    If a2 = a1 Then
                        i13 = vPozicProtivnik15(j1, 0)
                        q13 = vPozicProtivnik15(j1, 1)
                        h44 = vPozicProtivnik15(j1, 2)
                        y12 = vPozicProtivnik15(j1, 6)
                        z12 = vPozicProtivnik15(j1, 7)
                        i23 = vPozicProtivnik15(j1, 3)
                        ' A first opponent row for this position qualifies here; i23 keeps its
                        ' column 3 value so the second scan can demand a different row.
                        If f2.fAdvantage_prize(q13, -1, -1, False) = False And f2.fAdvantage_prize(h44, -1, -1, False) = False And f2.fAdvantage_prize(y12, -1, -1, False) = False _
                        And f2.fAdvantage_prize(z12, -1, -1, False) = False Then
                            ' This scan restarts from row 0, so it meets the row already matched
                            ' at j1 again; k23 <> i23 is what rejects it. Example: rows for a1
                            ' with column 3 values 5 and 8 that both pass give a match, while two
                            ' passing rows that both carry 5 do not.
                            For p = 0 To vNumPozicProtivnik15 - 1
                                a2 = vPozicProtivnik15(p, 0)

                                If a2 = a1 Then
                                    i13 = vPozicProtivnik15(p, 0)
                                    q13 = vPozicProtivnik15(p, 1)
                                    h44 = vPozicProtivnik15(p, 2)
                                    y12 = vPozicProtivnik15(p, 6)
                                    z12 = vPozicProtivnik15(p, 7)
                                    k23 = vPozicProtivnik15(p, 3)
                                    If k23 <> i23 And f2.fAdvantage_prize(q13, -1, -1, False) = False And f2.fAdvantage_prize(h44, -1, -1, False) = False And f2.fAdvantage_prize(y12, -1, -1, False) = False _
                                    And f2.fAdvantage_prize(z12, -1, -1, False) = False Then
                                        vPozicIgrok = a1
                                        vFlag3 = 1
                                        Exit Sub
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
    ''' Takes the first vPozicProtivnik30 position that also appears in column 0 of a vPozicIgrok26
    ''' row whose column 2 equals 12. The outer loop runs over Protivnik30, so the earliest such
    ''' position wins, whatever the order of the Igrok26 rows.
    ''' </summary>
    Private Sub fProtection_4_FineTuning_8()
        Dim p21 As Integer, k19 As Integer
        For p = 0 To vNumPozicProtivnik30 - 1
            p21 = vPozicProtivnik30(p, 0)

            For k = 0 To vNumPozicIgrok26 - 1
                k19 = vPozicIgrok26(k, 2)
                Select Case k19
                    Case 12
                        If vPozicIgrok26(k, 0) = p21 Then
                            vPozicIgrok = p21
                            vFlag3 = 1
                            Exit Sub
                        End If
                End Select
            Next
        Next

    End Sub

    ''' <summary>
    ''' Takes the first vPozicProtivnik30 position that appears in column 0 of a vPozicIgrok47 row
    ''' whose column 6 passes fNotToLoseAdvantage with the fixed arguments -1, -1, 1.
    ''' </summary>
    Private Sub fProtection_4_FineTuning2_8()
        Dim p21 As Integer
        For p = 0 To vNumPozicProtivnik30 - 1
            p21 = vPozicProtivnik30(p, 0)

            For j = 0 To vNumPozicIgrok47 - 1
                If vPozicIgrok47(j, 0) = p21 Then
                    If f2.fNotToLoseAdvantage(vPozicIgrok47(j, 6), -1, -1, 1) Then
                        vPozicIgrok = p21
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
            Next
        Next

    End Sub


    ''' <summary>
    ''' Each vPozicIgrok24 row offers position y in column 0; column 2 is passed as the second
    ''' argument of fNotToLoseAdvantage for columns 1, 4 and 5. If fCourseIsResolved(y, 2) holds and
    ''' all three pass, y is chosen once a vPozicProtivnik15 row for y has columns 1, 2, 6 and 7 all
    ''' making fAdvantage_prize False.
    ''' </summary>
    Private Sub f3_Advantage_prize_11()
        Dim a1 As Integer, b1 As Integer, c1 As Integer, d7 As Integer, f7 As Integer, g7 As Integer, h7 As Integer, i7 As Integer, j7 As Integer, y As Integer, b2 As Integer
        For j = 0 To vNumPozicIgrok24 - 1
            a1 = vPozicIgrok24(j, 1)
            d7 = vPozicIgrok24(j, 4)
            f7 = vPozicIgrok24(j, 5)
            h7 = vPozicIgrok24(j, 2)
            j7 = vPozicIgrok24(j, 3)
            y = vPozicIgrok24(j, 0)
            If f2.fCourseIsResolved(y, 2) And f2.fNotToLoseAdvantage(a1, h7, -1, 1) And f2.fNotToLoseAdvantage(d7, h7, -1, 1) And f2.fNotToLoseAdvantage(f7, h7, -1, 1) Then
                For p = 0 To vNumPozicProtivnik15 - 1
                    ' The inner loop reuses a1, d7 and h7 for opponent-table values. The outer
                    ' loop reloads them at the top of each pass, so the overwrite does not reach
                    ' the next row's gate.
                    a1 = vPozicProtivnik15(p, 0)

                    If a1 = y Then
                        d7 = vPozicProtivnik15(p, 0)
                        c1 = vPozicProtivnik15(p, 1)
                        b2 = vPozicProtivnik15(p, 2)
                        g7 = vPozicProtivnik15(p, 6)
                        h7 = vPozicProtivnik15(p, 7)
                        i7 = vPozicProtivnik15(p, 3)
                        If f2.fAdvantage_prize(c1, -1, -1, False) = False And f2.fAdvantage_prize(b2, -1, -1, False) = False And f2.fAdvantage_prize(g7, -1, -1, False) = False And f2.fAdvantage_prize(h7, -1, -1, False) = False Then
                            vPozicIgrok = y
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Has the same inner test as the radius-2 routine with one qualifying opponent row, but a
    ''' different gate. Column 1 must satisfy fPosRoundPos against both column 2 and column 3 and
    ''' pass fNotToLoseAdvantage with column 2, together with fCourseIsResolved(y, 2).
    ''' </summary>
    Private Sub f3_Advantage_prize_14()
        Dim a1 As Integer, b1 As Integer, c1 As Integer, d7 As Integer, f7 As Integer, g7 As Integer, h7 As Integer, i7 As Integer, j7 As Integer, y As Integer, b2 As Integer
        For j = 0 To vNumPozicIgrok24 - 1
            a1 = vPozicIgrok24(j, 1)
            d7 = vPozicIgrok24(j, 4)
            f7 = vPozicIgrok24(j, 5)
            h7 = vPozicIgrok24(j, 2)
            j7 = vPozicIgrok24(j, 3)
            y = vPozicIgrok24(j, 0)
            If f2.fCourseIsResolved(y, 2) And f2.fPosRoundPos(a1, h7) And f2.fPosRoundPos(a1, j7) And f2.fNotToLoseAdvantage(a1, h7, -1, 1) Then
                For p = 0 To vNumPozicProtivnik15 - 1
                    a1 = vPozicProtivnik15(p, 0)

                    If a1 = y Then
                        d7 = vPozicProtivnik15(p, 0)
                        c1 = vPozicProtivnik15(p, 1)
                        b2 = vPozicProtivnik15(p, 2)
                        g7 = vPozicProtivnik15(p, 6)
                        h7 = vPozicProtivnik15(p, 7)
                        i7 = vPozicProtivnik15(p, 3)
                        If f2.fAdvantage_prize(c1, -1, -1, False) = False And f2.fAdvantage_prize(b2, -1, -1, False) = False And f2.fAdvantage_prize(g7, -1, -1, False) = False And f2.fAdvantage_prize(h7, -1, -1, False) = False Then
                            vPozicIgrok = y
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Uses the same gate as the single-row variant, but y is chosen only when vPozicProtivnik15
    ''' holds two qualifying rows for y whose column 3 values differ.
    ''' </summary>
    Private Sub f3_Advantage_prize_12()
        Dim a1 As Integer, b1 As Integer, c1 As Integer, d7 As Integer, f7 As Integer, g7 As Integer, h7 As Integer, i7 As Integer, j7 As Integer, y As Integer, b2 As Integer
        Dim k7 As Integer
        For j = 0 To vNumPozicIgrok24 - 1
            a1 = vPozicIgrok24(j, 1)
            d7 = vPozicIgrok24(j, 4)
            f7 = vPozicIgrok24(j, 5)
            h7 = vPozicIgrok24(j, 2)
            j7 = vPozicIgrok24(j, 3)
            y = vPozicIgrok24(j, 0)
            If f2.fCourseIsResolved(y, 2) And f2.fNotToLoseAdvantage(a1, h7, -1, 1) And f2.fNotToLoseAdvantage(d7, h7, -1, 1) And f2.fNotToLoseAdvantage(f7, h7, -1, 1) Then
                For p = 0 To vNumPozicProtivnik15 - 1
                    a1 = vPozicProtivnik15(p, 0)

                    If a1 = y Then
                        d7 = vPozicProtivnik15(p, 0)
                        c1 = vPozicProtivnik15(p, 1)
                        b2 = vPozicProtivnik15(p, 2)
                        g7 = vPozicProtivnik15(p, 6)
                        h7 = vPozicProtivnik15(p, 7)
                        i7 = vPozicProtivnik15(p, 3)
                        If f2.fAdvantage_prize(c1, -1, -1, False) = False And f2.fAdvantage_prize(b2, -1, -1, False) = False And f2.fAdvantage_prize(g7, -1, -1, False) = False And f2.fAdvantage_prize(h7, -1, -1, False) = False Then
                            ' This rescan starts from row 0. i7 still holds column 3 of the first
                            ' matched row, so i7 <> k7 skips that row and any other row with the
                            ' same value.
                            For p1 = 0 To vNumPozicProtivnik15 - 1
                                a1 = vPozicProtivnik15(p1, 0)

                                If a1 = y Then
                                    d7 = vPozicProtivnik15(p1, 0)
                                    c1 = vPozicProtivnik15(p1, 1)
                                    b2 = vPozicProtivnik15(p1, 2)
                                    g7 = vPozicProtivnik15(p1, 6)
                                    h7 = vPozicProtivnik15(p1, 7)
                                    k7 = vPozicProtivnik15(p1, 3)
                                    If i7 <> k7 And f2.fAdvantage_prize(c1, -1, -1, False) = False And f2.fAdvantage_prize(b2, -1, -1, False) = False And f2.fAdvantage_prize(g7, -1, -1, False) = False _
                                    And f2.fAdvantage_prize(h7, -1, -1, False) = False Then
                                        vPozicIgrok = y
                                        vFlag3 = 1
                                        Exit Sub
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
    ''' After a gate on columns 4 and 5 (mode 1) and on y and column 1 (mode 2), both a1 and y are
    ''' tried directly when they have at least 4 Igrok symbols within radius 2. Failing that, the
    ''' routine falls back to a position with no adjacent Protivnik symbol, confirmed against
    ''' vPozicProtivnik15.
    ''' </summary>
    Private Sub f3_Advantage_prize_10()
        Dim a1 As Integer, b1 As Integer, c1 As Integer, d7 As Integer, e7 As Integer, f7 As Integer, g7 As Integer, h7 As Integer, i7 As Integer, j7 As Integer, y As Integer, b2 As Integer
        Dim k7 As Integer
        For j = 0 To vNumPozicIgrok24 - 1
            a1 = vPozicIgrok24(j, 1)
            d7 = vPozicIgrok24(j, 4)
            f7 = vPozicIgrok24(j, 5)
            h7 = vPozicIgrok24(j, 2)
            j7 = vPozicIgrok24(j, 3)
            y = vPozicIgrok24(j, 0)
            If f2.fNotToLoseAdvantage(d7, h7, -1, 1) And f2.fNotToLoseAdvantage(f7, h7, -1, 1) And f2.fNotToLoseAdvantage(y, h7, -1, 2) And f2.fNotToLoseAdvantage(a1, h7, -1, 2) Then
                ' These counts are taken after the gate has used d7, so from here on d7 and e7
                ' hold Igrok counts around a1 and y rather than table columns.
                b1 = f2.fCountSymbolsInRadius(a1, 1, Protivnik)
                c1 = f2.fCountSymbolsInRadius(y, 1, Protivnik)
                d7 = f2.fCountSymbolsInRadius(a1, 2, Igrok)
                e7 = f2.fCountSymbolsInRadius(y, 2, Igrok)
                ' a1 is tried before y. Example: d7 = 4 and e7 = 6 still gives a1 when its two
                ' checks pass, and y is tried only if they fail.
                If d7 >= 4 Then
                    If f2.fCourseIsResolved(a1, 2) And f2.fNotToLoseAdvantage(y, h7, -1, 1) Then
                        vPozicIgrok = a1
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
                If e7 >= 4 Then
                    If f2.fCourseIsResolved(y, 2) And f2.fNotToLoseAdvantage(a1, h7, -1, 1) Then
                        vPozicIgrok = y
                        vFlag3 = 1
                        Exit Sub
                    End If
                End If
                ' If both fallbacks hold, k7 ends as a1 because it is assigned second. If neither
                ' holds, k7 stays -1 and matches no row below.
                k7 = -1
                ' c1 = 0 means no Protivnik symbol within radius 1 of y, which makes y the
                ' fallback when a1 still passes fNotToLoseAdvantage with h7.
                If c1 = 0 Then
                    If f2.fNotToLoseAdvantage(a1, h7, -1, 1) Then k7 = y
                End If
                If b1 = 0 Then
                    If f2.fNotToLoseAdvantage(y, h7, -1, 1) Then k7 = a1
                End If
                ' Column 0 holds positions, so only rows for k7 are examined. Inside, a1, b1, c1,
                ' d7, e7 and f7 are overwritten with opponent-table values, which the outer loop
                ' reloads on its next pass.
                For vvj = 0 To vNumPozicProtivnik15 - 1
                    b2 = vPozicProtivnik15(vvj, 0)

                    If b2 = k7 Then
                        a1 = vPozicProtivnik15(vvj, 0)
                        b1 = vPozicProtivnik15(vvj, 1)
                        c1 = vPozicProtivnik15(vvj, 2)
                        d7 = vPozicProtivnik15(vvj, 6)
                        e7 = vPozicProtivnik15(vvj, 7)
                        f7 = vPozicProtivnik15(vvj, 3)
                        ' fCourseIsResolved(k7, 2) does not depend on the row, but it is evaluated
                        ' again for every matching row because it sits in the same
                        ' non-short-circuit condition.
                        If f2.fCourseIsResolved(k7, 2) And f2.fAdvantage_prize(b1, -1, -1, False) = False And f2.fAdvantage_prize(c1, -1, -1, False) = False _
                        And f2.fAdvantage_prize(d7, -1, -1, False) = False And f2.fAdvantage_prize(e7, -1, -1, False) = False Then
                            vPozicIgrok = k7
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Matches each vPozicProtivnik30 position against column 0 of vPozicProtivnik13. Both that
    ''' position and column 1 of the row must satisfy fCourseIsResolved with 1, and the five columns
    ''' 3, 4, 5, 8 and 9 must all make fAdvantage_prize return False before the dagger rule for "+"
    ''' is applied.
    ''' </summary>
    Private Sub fProtection_4_1B()
        Dim p21 As Integer, y18 As Integer
        Dim b1 As Integer, c1 As Integer, d1 As Integer, e7 As Integer, f7 As Integer, h7 As Integer, k20 As Integer
        For p = 0 To vNumPozicProtivnik30 - 1
            p21 = vPozicProtivnik30(p, 0)

            For k = 0 To vNumPozicProtivnik13 - 1
                y18 = vPozicProtivnik13(k, 0)
                If y18 = p21 Then
                    b1 = vPozicProtivnik13(k, 3)
                    c1 = vPozicProtivnik13(k, 4)
                    d1 = vPozicProtivnik13(k, 5)
                    e7 = vPozicProtivnik13(k, 8)
                    f7 = vPozicProtivnik13(k, 9)
                    h7 = vPozicProtivnik13(k, 0)
                    k20 = vPozicProtivnik13(k, 1)
                    If f2.fCourseIsResolved(p21, 1) And f2.fCourseIsResolved(k20, 1) And f2.fAdvantage_prize(b1, -1, -1, False) = False And f2.fAdvantage_prize(c1, -1, -1, False) = False _
                    And f2.fAdvantage_prize(d1, -1, -1, False) = False And f2.fAdvantage_prize(e7, -1, -1, False) = False And f2.fAdvantage_prize(f7, -1, -1, False) = False Then
                        If Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p21) = False Or Igrok = "0" Then
                            vPozicIgrok = p21
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Matches each vPozicProtivnik30 position against column 0 of vPozicProtivnik15 and takes it
    ''' when columns 1, 2, 6 and 7 all make fAdvantage_prize False and the dagger rule allows it.
    ''' </summary>
    Private Sub fProtection_4_2()
        Dim p21 As Integer, y18 As Integer
        Dim a1 As Integer, b1 As Integer, c1 As Integer, d7 As Integer, e7 As Integer, h7 As Integer
        For p = 0 To vNumPozicProtivnik30 - 1
            p21 = vPozicProtivnik30(p, 0)

            For k = 0 To vNumPozicProtivnik15 - 1
                y18 = vPozicProtivnik15(k, 0)
                If y18 = p21 Then
                    a1 = vPozicProtivnik15(k, 0)
                    b1 = vPozicProtivnik15(k, 1)
                    c1 = vPozicProtivnik15(k, 2)
                    d7 = vPozicProtivnik15(k, 6)
                    e7 = vPozicProtivnik15(k, 7)
                    h7 = vPozicProtivnik15(k, 3)
                    If f2.fAdvantage_prize(b1, -1, -1, False) = False And f2.fAdvantage_prize(c1, -1, -1, False) = False And f2.fAdvantage_prize(d7, -1, -1, False) = False And f2.fAdvantage_prize(e7, -1, -1, False) = False Then
                        If Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p21) = False Or Igrok = "0" Then
                            vPozicIgrok = p21
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Uses the same test as the Protivnik15 version, but the matching row and its columns 1, 2, 6
    ''' and 7 come from vPozicIgrok15, so the position must also appear in the Igrok table.
    ''' </summary>
    Private Sub fProtection_4_2_2()
        Dim p21 As Integer, y18 As Integer
        Dim a1 As Integer, b1 As Integer, c1 As Integer, d7 As Integer, e7 As Integer, h7 As Integer
        For p = 0 To vNumPozicProtivnik30 - 1
            p21 = vPozicProtivnik30(p, 0)

            For k = 0 To vNumPozicIgrok15 - 1
                y18 = vPozicIgrok15(k, 0)
                If y18 = p21 Then
                    a1 = vPozicIgrok15(k, 0)
                    b1 = vPozicIgrok15(k, 1)
                    c1 = vPozicIgrok15(k, 2)
                    d7 = vPozicIgrok15(k, 6)
                    e7 = vPozicIgrok15(k, 7)
                    h7 = vPozicIgrok15(k, 3)
                    If f2.fAdvantage_prize(b1, -1, -1, False) = False And f2.fAdvantage_prize(c1, -1, -1, False) = False And f2.fAdvantage_prize(d7, -1, -1, False) = False And f2.fAdvantage_prize(e7, -1, -1, False) = False Then
                        If Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p21) = False Or Igrok = "0" Then
                            vPozicIgrok = p21
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next

    End Sub

End Class
