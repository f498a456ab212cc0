' Three private routines on myPriv1 scan the paired position tables (vPozicIgrok15/20/24/27/43 and
' their vPozicProtivnik counterparts) and pass selected values to fIf23_50. Each routine has two
' independent halves: when Igrok is "0" it filters with f2.fAdvantage_loss (and
' fCourseIsResolved_2 with 1) and calls fIf23_50 with 1. When Protivnik is "0" it runs the same
' code with every Igrok table swapped for its Protivnik counterpart and the reverse, with
' fAdvantage_prize_4Z and side 2. Rows are joined by comparing column 0 of one table against a
' value read from another, using nested linear scans whose cost is the product of the vNum counts.
' The routines share only class-level state (tables, counts, Igrok, Protivnik, f2) and return
' nothing.
Partial Public Class myPriv1

    ''' <summary>
    ''' Chains four lookups per half. A primary 15-row that passes the column 6/7 check is matched
    ''' to opposing 15-rows with the same column 0, then to opposing 24-rows with that key, and
    ''' finally to own 20- and 24-rows keyed by the primary row's column 1 or 2. Surviving chains
    ''' send the opposing 15-row's columns 1 and 2 (Grad_N, p_5) to fIf23_50.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger6()
        Dim b1, b2, i As Integer
        Dim p2, p_B, p_r, p_j, d1, Grad_x, Grad_j As Integer
        Dim p_G, p_p, p_2, dr_z As Integer
        Dim Grad_2, Grad_N, p_5, p_6, p_0, Dr_1, t_p2 As Integer
        Dim Grad_B, Grad_5, Grad_0, p_u, Dr_2, t_pp As Integer
        Dim Grad_3, Grad_4, Grad_7, p_w, Dr_5, t_p1 As Integer
        ' Only the exact string "0" enables this half; any other Igrok value skips to the mirrored
        ' half below, which is tested on its own.
        If "0" = Igrok Then
            'р játékos R2 klefkei támadási szint + P + T
            For p2 = 0 To vNumPozicIgrok15 - 1
                ' Column 0 is the join key matched against the other tables below; columns 1 and 2
                ' (Grad_j, p_G) are the pair later looked up in vPozicIgrok20 and vPozicIgrok24.
                Grad_x = vPozicIgrok15(p2, 0)
                Grad_j = vPozicIgrok15(p2, 1)
                p_G = vPozicIgrok15(p2, 2)
                p_p = vPozicIgrok15(p2, 6)
                p_2 = vPozicIgrok15(p2, 7)
                dr_z = vPozicIgrok15(p2, 3)

                ' VB's And does not short-circuit, so fAdvantage_loss runs for both column 6 and
                ' column 7 even when the first already fails; the row is used only when both
                ' return False.
                If Not f2.fAdvantage_loss(p_p) And _
                   Not f2.fAdvantage_loss(p_2) Then

                    ' Every vPozicProtivnik15 row with this key is processed, so fIf23_50 can
                    ' receive the same value more than once; with a count of 0 the range 0 To -1
                    ' runs no iterations.
                    For p_B = 0 To vNumPozicProtivnik15 - 1
                        d1 = vPozicProtivnik15(p_B, 0)
                        If d1 = Grad_x Then
                            ' játékos R1 közbeni tegezık
                            Grad_2 = vPozicProtivnik15(p_B, 0)
                            Grad_N = vPozicProtivnik15(p_B, 1)
                            p_5 = vPozicProtivnik15(p_B, 2)
                            p_6 = vPozicProtivnik15(p_B, 6)
                            p_0 = vPozicProtivnik15(p_B, 7)
                            Dr_1 = vPozicProtivnik15(p_B, 3)
                            ' Column 8 feeds the next test, where And binds tighter than Or: it
                            ' passes when Protivnik is "0" whatever t_p2 is, or when Protivnik is
                            ' "+" and t_p2 is 0. Example: Protivnik "+" with t_p2 = 3 skips the
                            ' branch.
                            t_p2 = vPozicProtivnik15(p_B, 8)

                            'J1 medve + P + T
                            If "0" = Protivnik Or "+" = Protivnik And t_p2 = 0 Then
                                'R2 közbeni tegezık
                                For p_r = 0 To vNumPozicProtivnik24 - 1
                                    ' Second join on the same key Grad_x, now in
                                    ' vPozicProtivnik24; columns 4 and 5 (Grad_5, Grad_0) are kept
                                    ' to exclude own 24-rows later.
                                    d1 = vPozicProtivnik24(p_r, 0)
                                    If d1 = Grad_x Then
                                        ' a lényeg
                                        Grad_B = vPozicProtivnik24(p_r, 1)
                                        Grad_5 = vPozicProtivnik24(p_r, 4)
                                        Grad_0 = vPozicProtivnik24(p_r, 5)
                                        p_u = vPozicProtivnik24(p_r, 2)
                                        Dr_2 = vPozicProtivnik24(p_r, 3)
                                        t_pp = vPozicProtivnik24(p_r, 0)

                                        ' Continues only when the 15-row's column 3 differs from
                                        ' both column 2 and column 3 of the 24-row; e.g. Dr_1 = 7
                                        ' with p_u = 7 drops this pairing.
                                        If Not (Dr_1 = p_u) And Not (Dr_1 = Dr_2) Then

                                            ' First of two follow-up scans: own vPozicIgrok20 rows
                                            ' keyed by either member of the pair; a row is handled
                                            ' once even when Grad_j equals p_G.
                                            For p_j = 0 To vNumPozicIgrok20 - 1
                                                d1 = vPozicIgrok20(p_j, 0)
                                                If d1 = Grad_j Or d1 = p_G Then
                                                    ' Column 1 of the matched 20-row is the value
                                                    ' tested; i is an ordinary scratch variable here,
                                                    ' not a loop counter.
                                                    i = vPozicIgrok20(p_j, 1)
                                                    If Not f2.fAdvantage_loss(i) Then

                                                        'P éliminálása
                                                        b1 = 0
                                                        ' b1 is reset on every match, so this first test
                                                        ' always passes; the two blocks set b2 to the other
                                                        ' member of the pair. Example: Grad_j = 4, p_G = 9,
                                                        ' d1 = 9 gives b2 = 4, and d1 = 4 gives b2 = 9. If
                                                        ' Grad_j equals p_G, the first block wins and b2 is
                                                        ' that same value.
                                                        If b1 = 0 Then
                                                            If d1 = Grad_j Then
                                                                b2 = p_G
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        ' Reached only when d1 was not Grad_j; since the
                                                        ' enclosing If admitted d1 only for Grad_j or p_G,
                                                        ' b1 always ends as 1 here.
                                                        If b1 = 0 Then
                                                            If d1 = p_G Then
                                                                b2 = Grad_j
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 1 Then
                                                            ' Both members of the pair must pass: the matched
                                                            ' key through its row's column 1, and the other
                                                            ' member b2 directly.
                                                            If Not f2.fAdvantage_loss(b2) Then
                                                                ' In this 20-row route both values go out with side
                                                                ' 1, without the overlap checks applied in the
                                                                ' 24-row route below.
                                                                Call fIf23_50(Grad_N, 1)
                                                                Call fIf23_50(p_5, 1)
                                                            End If
                                                        End If

                                                    End If
                                                End If
                                            Next p_j

                                            ' Second follow-up scan over own vPozicIgrok24 rows;
                                            ' it runs regardless of the 20-row scan, so one
                                            ' pairing can trigger fIf23_50 from both.
                                            For p_j = 0 To vNumPozicIgrok24 - 1
                                                d1 = vPozicIgrok24(p_j, 0)
                                                If d1 = Grad_j Or d1 = p_G Then
                                                    ' Columns 1, 4 and 5 (Grad_3, Grad_4, Grad_7) form
                                                    ' the triple tested by fAdvantage_loss and compared
                                                    ' with Grad_N and p_5 below.
                                                    Grad_3 = vPozicIgrok24(p_j, 1)
                                                    Grad_4 = vPozicIgrok24(p_j, 4)
                                                    Grad_7 = vPozicIgrok24(p_j, 5)
                                                    p_w = vPozicIgrok24(p_j, 2)
                                                    Dr_5 = vPozicIgrok24(p_j, 3)
                                                    t_p1 = vPozicIgrok24(p_j, 0)
                                                    ' The own row's column 1 must differ from the
                                                    ' opposing 24-row's columns 4 and 5, and all three
                                                    ' of its values must fail fAdvantage_loss; all five
                                                    ' terms are evaluated.
                                                    If Not (Grad_5 = Grad_3) And Not (Grad_0 = Grad_3) _
                                                        And Not f2.fAdvantage_loss(Grad_3) _
                                                        And Not f2.fAdvantage_loss(Grad_4) _
                                                        And Not f2.fAdvantage_loss(Grad_7) Then

                                                        'P éliminálása
                                                        b1 = 0
                                                        If b1 = 0 Then
                                                            If d1 = Grad_j Then
                                                                b2 = p_G
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 0 Then
                                                            If d1 = p_G Then
                                                                b2 = Grad_j
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 1 Then

                                                            ' Same pair rule as the 20-row route: the other
                                                            ' member b2 must also fail fAdvantage_loss.
                                                            If Not f2.fAdvantage_loss(b2) Then
                                                                ' Each value is sent only if it is none of this
                                                                ' row's three values; e.g. Grad_N = 5 with Grad_4 =
                                                                ' 5 suppresses Grad_N, while p_5 is judged
                                                                ' separately.
                                                                If Not (Grad_3 = Grad_N) And Not (Grad_4 = Grad_N) _
                                                                    And Not (Grad_7 = Grad_N) Then
                                                                    Call fIf23_50(Grad_N, 1)
                                                                End If
                                                                If Not (Grad_3 = p_5) And Not (Grad_4 = p_5) _
                                                                    And Not (Grad_7 = p_5) Then
                                                                    Call fIf23_50(p_5, 1)
                                                                End If
                                                            End If

                                                        End If

                                                    End If
                                                End If
                                            Next p_j

                                        End If
                                    End If
                                Next p_r

                            End If

                        End If
                    Next p_B

                End If

            Next p2
        End If


        'p1_Trade
        If "0" = Protivnik Then
            '1 játékos R2 közbeni tegezık
            For p2 = 0 To vNumPozicProtivnik15 - 1
                ' Mirror of the first half: opposing vPozicProtivnik15 rows drive the scan and own
                ' tables supply the matches.
                Grad_x = vPozicProtivnik15(p2, 0)
                Grad_j = vPozicProtivnik15(p2, 1)
                p_G = vPozicProtivnik15(p2, 2)
                p_p = vPozicProtivnik15(p2, 6)
                p_2 = vPozicProtivnik15(p2, 7)
                dr_z = vPozicProtivnik15(p2, 3)

                ' fAdvantage_prize_4Z replaces fAdvantage_loss throughout this half, applied to
                ' the same column positions.
                If Not f2.fAdvantage_prize_4Z(p_p) And _
                   Not f2.fAdvantage_prize_4Z(p_2) Then

                    For p_B = 0 To vNumPozicIgrok15 - 1
                        d1 = vPozicIgrok15(p_B, 0)
                        If d1 = Grad_x Then
                            ' játékos R1 közbeni tegezık
                            Grad_2 = vPozicIgrok15(p_B, 0)
                            Grad_N = vPozicIgrok15(p_B, 1)
                            p_5 = vPozicIgrok15(p_B, 2)
                            p_6 = vPozicIgrok15(p_B, 6)
                            p_0 = vPozicIgrok15(p_B, 7)
                            Dr_1 = vPozicIgrok15(p_B, 3)
                            ' The column 8 flag now comes from the own 15-row and is paired with
                            ' Igrok, with the same And-before-Or precedence as the first half.
                            t_p2 = vPozicIgrok15(p_B, 8)

                            'J1 medve + P + T
                            If "0" = Igrok Or "+" = Igrok And t_p2 = 0 Then
                                'R2 közbeni tegezık
                                For p_r = 0 To vNumPozicIgrok24 - 1
                                    d1 = vPozicIgrok24(p_r, 0)
                                    If d1 = Grad_x Then
                                        ' a lényeg
                                        Grad_B = vPozicIgrok24(p_r, 1)
                                        Grad_5 = vPozicIgrok24(p_r, 4)
                                        Grad_0 = vPozicIgrok24(p_r, 5)
                                        p_u = vPozicIgrok24(p_r, 2)
                                        Dr_2 = vPozicIgrok24(p_r, 3)
                                        t_pp = vPozicIgrok24(p_r, 0)

                                        ' Same column 3 exclusion as the first half, comparing the
                                        ' own 15-row with the own 24-row.
                                        If Not (Dr_1 = p_u) And Not (Dr_1 = Dr_2) Then

                                            For p_j = 0 To vNumPozicProtivnik20 - 1
                                                d1 = vPozicProtivnik20(p_j, 0)
                                                If d1 = Grad_j Or d1 = p_G Then
                                                    i = vPozicProtivnik20(p_j, 1)
                                                    If Not f2.fAdvantage_prize_4Z(i) Then

                                                        'P éliminálása
                                                        b1 = 0
                                                        If b1 = 0 Then
                                                            If d1 = Grad_j Then
                                                                b2 = p_G
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 0 Then
                                                            If d1 = p_G Then
                                                                b2 = Grad_j
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 1 Then
                                                            If Not f2.fAdvantage_prize_4Z(b2) Then
                                                                ' Every fIf23_50 call in this half passes side 2
                                                                ' where the first half passed 1.
                                                                Call fIf23_50(Grad_N, 2)
                                                                Call fIf23_50(p_5, 2)
                                                            End If
                                                        End If

                                                    End If
                                                End If
                                            Next p_j

                                            ' Opposing 24-rows keyed by Grad_j or p_G, filtered
                                            ' exactly like the first half's vPozicIgrok24 scan.
                                            For p_j = 0 To vNumPozicProtivnik24 - 1
                                                d1 = vPozicProtivnik24(p_j, 0)
                                                If d1 = Grad_j Or d1 = p_G Then
                                                    Grad_3 = vPozicProtivnik24(p_j, 1)
                                                    Grad_4 = vPozicProtivnik24(p_j, 4)
                                                    Grad_7 = vPozicProtivnik24(p_j, 5)
                                                    p_w = vPozicProtivnik24(p_j, 2)
                                                    Dr_5 = vPozicProtivnik24(p_j, 3)
                                                    t_p1 = vPozicProtivnik24(p_j, 0)
                                                    If Not (Grad_5 = Grad_3) And Not (Grad_0 = Grad_3) _
                                                        And Not f2.fAdvantage_prize_4Z(Grad_3) _
                                                        And Not f2.fAdvantage_prize_4Z(Grad_4) _
                                                        And Not f2.fAdvantage_prize_4Z(Grad_7) Then

                                                        'P éliminálása
                                                        b1 = 0
                                                        If b1 = 0 Then
                                                            If d1 = Grad_j Then
                                                                b2 = p_G
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 0 Then
                                                            If d1 = p_G Then
                                                                b2 = Grad_j
                                                                b1 = 1
                                                            End If
                                                        End If
                                                        If b1 = 1 Then

                                                            If Not f2.fAdvantage_prize_4Z(b2) Then
                                                                If Not (Grad_3 = Grad_N) And Not (Grad_4 = Grad_N) _
                                                                    And Not (Grad_7 = Grad_N) Then
                                                                    Call fIf23_50(Grad_N, 2)
                                                                End If
                                                                If Not (Grad_3 = p_5) And Not (Grad_4 = p_5) _
                                                                    And Not (Grad_7 = p_5) Then
                                                                    Call fIf23_50(p_5, 2)
                                                                End If
                                                            End If

                                                        End If

                                                    End If
                                                End If
                                            Next p_j

                                        End If
                                    End If
                                Next p_r

                            End If

                        End If
                    Next p_B

                End If

            Next p2
        End If

    End Sub
    ''' <summary>
    ''' Per half, each primary vPozicIgrok20 row that passes fPosRoundPos on columns 0 and 1 and the
    ''' advantage check on column 0 is chained onward. The chain runs to the opposing 15-row keyed
    ''' by its column 1, then to opposing 15-rows keyed by that row's column 1 or 2, then to own 24-
    ''' and 20-rows keyed by the second 15-row's key. Qualifying chains send the second 15-row's
    ''' columns 1 and 2 to fIf23_50.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger5()
        Dim p2, Grad_N, Grad_j, Dr_1, t_p2, p_0 As Integer
        Dim p_j, p1, Grad_2, g_0, d2, p_6, p_7, Dr_0 As Integer
        Dim p_5, b1, g_5, d_5, p_u, p_p, d_1 As Integer
        Dim p_1, j, J0, J4, p_2, Dr_2, t_p, jG As Integer
        ' Igrok = "0" gates the side-1 half and Protivnik = "0" the side-2 half; both can run in
        ' one call.
        If "0" = Igrok Then
            ' R2 4 lapjának és az azt követı R3 vagy R2 vagy R4 közbeni tegezık (! R1 medvék)
            For p2 = 0 To vNumPozicIgrok20 - 1
                ' Grad_N is the value that must not recur in the second opposing 15-row; Grad_j is
                ' the key for the first 15-row lookup.
                Grad_N = vPozicIgrok20(p2, 0)
                Grad_j = vPozicIgrok20(p2, 1)
                Dr_1 = vPozicIgrok20(p2, 3)
                t_p2 = vPozicIgrok20(p2, 4)
                p_0 = vPozicIgrok20(p2, 5)
                ' fPosRoundPos takes both keys of the row, and its result is combined with the
                ' advantage check on Grad_N by a non-short-circuit And.
                If f2.fPosRoundPos(Grad_N, Grad_j) _
                    And Not f2.fAdvantage_loss(Grad_N) Then
                    'R2közbeni tegezık
                    For p_j = 0 To vNumPozicProtivnik15 - 1
                        ' p1 is reused as a scratch key by every scan in this routine, so it holds
                        ' a meaningful value only right after each assignment.
                        p1 = vPozicProtivnik15(p_j, 0)
                        If p1 = Grad_j Then
                            ' a lényeg
                            Grad_2 = vPozicProtivnik15(p_j, 0)
                            g_0 = vPozicProtivnik15(p_j, 1)
                            d2 = vPozicProtivnik15(p_j, 2)
                            p_6 = vPozicProtivnik15(p_j, 6)
                            p_7 = vPozicProtivnik15(p_j, 7)
                            Dr_0 = vPozicProtivnik15(p_j, 3)
                            ' The constant True means the nested scan always runs for each matched
                            ' row.
                            If True Then
                                'R1medvék
                                For p_5 = 0 To vNumPozicProtivnik15 - 1
                                    p1 = vPozicProtivnik15(p_5, 0)
                                    ' Scans the same table again for rows keyed by the first row's
                                    ' column 1 or 2; a row matching either key is handled once.
                                    If p1 = g_0 Or p1 = d2 Then

                                        ' b1 holds the matched row's key (column 0) for the own
                                        ' 24- and 20-row lookups; it is not a flag here, unlike in
                                        ' the other routines.
                                        b1 = vPozicProtivnik15(p_5, 0)
                                        g_5 = vPozicProtivnik15(p_5, 1)
                                        d_5 = vPozicProtivnik15(p_5, 2)
                                        p_u = vPozicProtivnik15(p_5, 6)
                                        p_p = vPozicProtivnik15(p_5, 7)

                                        d_1 = vPozicProtivnik15(p_5, 3)
                                        ' The second row needs a column 3 different from the
                                        ' first, and Grad_N must appear in none of its columns 1,
                                        ' 2, 6 or 7. Example: Grad_N = 12 with g_5 = 12 rejects
                                        ' the row.
                                        If Not (Dr_0 = d_1) And _
                                            Not (Grad_N = p_u) And Not (Grad_N = p_p) And _
                                            Not (Grad_N = g_5) And Not (Grad_N = d_5) Then
                                            ' P, T
                                            For p_1 = 0 To vNumPozicIgrok24 - 1
                                                ' Own 24-rows sharing the second row's key; each one
                                                ' whose columns 1, 4 and 5 all fail fAdvantage_loss
                                                ' triggers the calls.
                                                p1 = vPozicIgrok24(p_1, 0)
                                                If p1 = b1 Then
                                                    j = vPozicIgrok24(p_1, 1)
                                                    J0 = vPozicIgrok24(p_1, 4)
                                                    J4 = vPozicIgrok24(p_1, 5)
                                                    p_2 = vPozicIgrok24(p_1, 2)
                                                    Dr_2 = vPozicIgrok24(p_1, 3)
                                                    t_p = vPozicIgrok24(p_1, 0)
                                                    If Not f2.fAdvantage_loss(j) And _
                                                        Not f2.fAdvantage_loss(J0) And _
                                                        Not f2.fAdvantage_loss(J4) Then
                                                        ' Both values go out with side 1; a later matching
                                                        ' 20-row can send them again.
                                                        Call fIf23_50(g_5, 1)
                                                        Call fIf23_50(d_5, 1)
                                                    End If
                                                End If
                                            Next p_1

                                            ' Own 20-rows with the same key are a separate route,
                                            ' checked even when the 24-row scan already made the
                                            ' calls.
                                            For p_1 = 0 To vNumPozicIgrok20 - 1
                                                p1 = vPozicIgrok20(p_1, 0)
                                                If p1 = b1 Then
                                                    jG = vPozicIgrok20(p_1, 1)
                                                    If Not f2.fAdvantage_loss(jG) Then
                                                        Call fIf23_50(g_5, 1)
                                                        Call fIf23_50(d_5, 1)
                                                    End If
                                                End If
                                            Next p_1

                                        End If

                                    End If
                                Next p_5

                            End If

                        End If

                    Next p_j

                End If

            Next p2

        End If


        'p1_Trade

        If "0" = Protivnik Then
            ' R2 4 lapjának és az azt követı R3 vagy R2 vagy R4 közbeni tegezık (! R1 medvék)
            For p2 = 0 To vNumPozicProtivnik20 - 1
                ' Mirror half: opposing vPozicProtivnik20 rows drive it, own 15-rows form the
                ' chain, and opposing 24- and 20-rows validate with fAdvantage_prize_4Z and side
                ' 2.
                Grad_N = vPozicProtivnik20(p2, 0)
                Grad_j = vPozicProtivnik20(p2, 1)
                Dr_1 = vPozicProtivnik20(p2, 3)
                t_p2 = vPozicProtivnik20(p2, 4)
                p_0 = vPozicProtivnik20(p2, 5)
                If f2.fPosRoundPos(Grad_N, Grad_j) _
                    And Not f2.fAdvantage_prize_4Z(Grad_N) Then
                    'R2közbeni tegezık
                    For p_j = 0 To vNumPozicIgrok15 - 1
                        p1 = vPozicIgrok15(p_j, 0)
                        If p1 = Grad_j Then
                            ' a lényeg
                            Grad_2 = vPozicIgrok15(p_j, 0)
                            g_0 = vPozicIgrok15(p_j, 1)
                            d2 = vPozicIgrok15(p_j, 2)
                            p_6 = vPozicIgrok15(p_j, 6)
                            p_7 = vPozicIgrok15(p_j, 7)
                            Dr_0 = vPozicIgrok15(p_j, 3)
                            If True Then
                                'R1medvék
                                For p_5 = 0 To vNumPozicIgrok15 - 1
                                    p1 = vPozicIgrok15(p_5, 0)
                                    If p1 = g_0 Or p1 = d2 Then

                                        b1 = vPozicIgrok15(p_5, 0)
                                        g_5 = vPozicIgrok15(p_5, 1)
                                        d_5 = vPozicIgrok15(p_5, 2)
                                        p_u = vPozicIgrok15(p_5, 6)
                                        p_p = vPozicIgrok15(p_5, 7)

                                        d_1 = vPozicIgrok15(p_5, 3)
                                        ' Same exclusion rule as the first half, applied to own
                                        ' 15-rows.
                                        If Not (Dr_0 = d_1) And _
                                            Not (Grad_N = p_u) And Not (Grad_N = p_p) And _
                                            Not (Grad_N = g_5) And Not (Grad_N = d_5) Then
                                            ' P, T
                                            For p_1 = 0 To vNumPozicProtivnik24 - 1
                                                p1 = vPozicProtivnik24(p_1, 0)
                                                If p1 = b1 Then
                                                    j = vPozicProtivnik24(p_1, 1)
                                                    J0 = vPozicProtivnik24(p_1, 4)
                                                    J4 = vPozicProtivnik24(p_1, 5)
                                                    p_2 = vPozicProtivnik24(p_1, 2)
                                                    Dr_2 = vPozicProtivnik24(p_1, 3)
                                                    t_p = vPozicProtivnik24(p_1, 0)
                                                    If Not f2.fAdvantage_prize_4Z(j) And _
                                                        Not f2.fAdvantage_prize_4Z(J0) And _
                                                        Not f2.fAdvantage_prize_4Z(J4) Then
                                                        ' Side 2 here; the values come from the own 15-row
                                                        ' found in the second scan.
                                                        Call fIf23_50(g_5, 2)
                                                        Call fIf23_50(d_5, 2)
                                                    End If
                                                End If
                                            Next p_1

                                            For p_1 = 0 To vNumPozicProtivnik20 - 1
                                                p1 = vPozicProtivnik20(p_1, 0)
                                                If p1 = b1 Then
                                                    jG = vPozicProtivnik20(p_1, 1)
                                                    If Not f2.fAdvantage_prize_4Z(jG) Then
                                                        Call fIf23_50(g_5, 2)
                                                        Call fIf23_50(d_5, 2)
                                                    End If
                                                End If
                                            Next p_1

                                        End If

                                    End If
                                Next p_5

                            End If

                        End If

                    Next p_j

                End If

            Next p2

        End If


    End Sub
    ''' <summary>
    ''' Per half, each row of the opposing 43 table supplies its column 1 as key p_N, and opposing
    ''' 27-rows with that key must pass fCourseIsResolved_2 on columns 0, 1 and 2. Own 24- and
    ''' 20-rows with the same key then decide, through the advantage check, whether the 27-row's
    ''' columns 1 and 2 go to fIf23_50.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger4()
        Dim p2, Grad_2, p_N, p_j, p1, Grad_N, p_5, j1, b1, g_5 As Integer
        Dim p_1, j, J0, J4, p_2, Dr_2, t_p, p_3, Grad_j As Integer
        ' Igrok = "0" runs the side-1 half; the Protivnik half below is tested separately and can
        ' also run.
        If "0" = Igrok Then
            'R1 lapjain (+ T)
            For p2 = 0 To vNumPozicProtivnik43 - 1
                ' Only column 1 of the 43-row drives the lookups; it becomes the key p_N.
                Grad_2 = vPozicProtivnik43(p2, 0)
                p_N = vPozicProtivnik43(p2, 1)
                ' The constant True means every 43-row proceeds to the 27-row scan.
                If True Then
                    'R2 lapjain,
                    For p_j = 0 To vNumPozicProtivnik27 - 1
                        p1 = vPozicProtivnik27(p_j, 0)
                        If p1 = p_N Then

                            ' Grad_N equals p_N because the row was selected by its column 0, so
                            ' the first fCourseIsResolved_2 call tests the key itself.
                            Grad_N = vPozicProtivnik27(p_j, 0)
                            p_5 = vPozicProtivnik27(p_j, 1)
                            j1 = vPozicProtivnik27(p_j, 2)
                            b1 = vPozicProtivnik27(p_j, 3)
                            g_5 = vPozicProtivnik27(p_j, 4)

                            ' fCourseIsResolved_2 must return True for all three values with side
                            ' 1; all three calls run because And does not short-circuit.
                            If f2.fCourseIsResolved_2(Grad_N, 1) And _
                               f2.fCourseIsResolved_2(p_5, 1) And _
                               f2.fCourseIsResolved_2(j1, 1) Then

                                ' Each own 24-row keyed by p_N whose columns 1, 4 and 5 all fail
                                ' fAdvantage_loss sends p_5 and j1, so several such rows repeat
                                ' the calls.
                                For p_1 = 0 To vNumPozicIgrok24 - 1
                                    p1 = vPozicIgrok24(p_1, 0)
                                    If p1 = p_N Then

                                        j = vPozicIgrok24(p_1, 1)
                                        J0 = vPozicIgrok24(p_1, 4)
                                        J4 = vPozicIgrok24(p_1, 5)
                                        p_2 = vPozicIgrok24(p_1, 2)
                                        Dr_2 = vPozicIgrok24(p_1, 3)
                                        t_p = vPozicIgrok24(p_1, 0)

                                        If Not f2.fAdvantage_loss(j) And _
                                            Not f2.fAdvantage_loss(J0) And _
                                            Not f2.fAdvantage_loss(J4) Then

                                            Call fIf23_50(p_5, 1)
                                            Call fIf23_50(j1, 1)

                                        End If
                                    End If

                                Next p_1

                                ' A separate route through own 20-rows with the same key, testing
                                ' only column 1; it can repeat calls already made by the 24-row
                                ' scan.
                                For p_3 = 0 To vNumPozicIgrok20 - 1
                                    p1 = vPozicIgrok20(p_3, 0)
                                    If p1 = p_N Then

                                        Grad_j = vPozicIgrok20(p_3, 1)
                                        If Not f2.fAdvantage_loss(Grad_j) Then

                                            Call fIf23_50(p_5, 1)
                                            Call fIf23_50(j1, 1)

                                        End If
                                    End If
                                Next p_3

                            End If
                        End If
                    Next p_j

                End If

            Next p2

        End If


        'p1_Trade
        If "0" = Protivnik Then
            'R1 lapjain (+ T)
            For p2 = 0 To vNumPozicIgrok43 - 1
                ' Mirror half: own 43- and 27-rows supply keys and values, and opposing 24- and
                ' 20-rows validate with fAdvantage_prize_4Z.
                Grad_2 = vPozicIgrok43(p2, 0)
                p_N = vPozicIgrok43(p2, 1)
                If True Then
                    'R2 lapjain,
                    For p_j = 0 To vNumPozicIgrok27 - 1
                        p1 = vPozicIgrok27(p_j, 0)
                        If p1 = p_N Then

                            Grad_N = vPozicIgrok27(p_j, 0)
                            p_5 = vPozicIgrok27(p_j, 1)
                            j1 = vPozicIgrok27(p_j, 2)
                            b1 = vPozicIgrok27(p_j, 3)
                            g_5 = vPozicIgrok27(p_j, 4)

                            ' Side 2 is passed to fCourseIsResolved_2, matching the side later
                            ' passed to fIf23_50.
                            If f2.fCourseIsResolved_2(Grad_N, 2) And _
                               f2.fCourseIsResolved_2(p_5, 2) And _
                               f2.fCourseIsResolved_2(j1, 2) Then

                                For p_1 = 0 To vNumPozicProtivnik24 - 1
                                    p1 = vPozicProtivnik24(p_1, 0)
                                    If p1 = p_N Then

                                        j = vPozicProtivnik24(p_1, 1)
                                        J0 = vPozicProtivnik24(p_1, 4)
                                        J4 = vPozicProtivnik24(p_1, 5)
                                        p_2 = vPozicProtivnik24(p_1, 2)
                                        Dr_2 = vPozicProtivnik24(p_1, 3)
                                        t_p = vPozicProtivnik24(p_1, 0)

                                        If Not f2.fAdvantage_prize_4Z(j) And _
                                            Not f2.fAdvantage_prize_4Z(J0) And _
                                            Not f2.fAdvantage_prize_4Z(J4) Then

                                            Call fIf23_50(p_5, 2)
                                            Call fIf23_50(j1, 2)

                                        End If
                                    End If

                                Next p_1

                                For p_3 = 0 To vNumPozicProtivnik20 - 1
                                    p1 = vPozicProtivnik20(p_3, 0)
                                    If p1 = p_N Then

                                        Grad_j = vPozicProtivnik20(p_3, 1)
                                        If Not f2.fAdvantage_prize_4Z(Grad_j) Then

                                            Call fIf23_50(p_5, 2)
                                            Call fIf23_50(j1, 2)

                                        End If
                                    End If
                                Next p_3

                            End If
                        End If
                    Next p_j

                End If

            Next p2

        End If
    End Sub
End Class
