' Joins rows of the position tables held in myGlobalData on their column 0 and filters them by
' column-equality tests and by the fAdvantage_loss and fAdvantage_prize_4Z checks.
' fDangerousCagesAtDagger3 and fDangerousCagesAtDagger2 only pass values on to fIf23_50. They use
' mode 1 in the Igrok = "0" pass, which reads Protivnik-side rows and checks Igrok-side ones, and
' mode 2 in the mirrored Protivnik = "0" pass. fCombo70 searches for one value instead: on success
' it writes it to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and stops. Each loop reads rows 0 to
' the matching vNum count minus 1.
Partial Public Class myPriv1
    '***************************************************************************************
    Private Sub fDangerousCagesAtDagger3()
        ' Runs two mirrored passes. While Igrok is "0", each vPozicProtivnik20 row is joined on
        ' column 0 with vPozicProtivnik27 rows. When neither column 3 nor column 4 of the 27 row
        ' equals any of columns 3, 4 and 5 of the 20 row, every vPozicIgrok24 and vPozicIgrok20
        ' row with that key that passes its fAdvantage_loss test triggers fIf23_50 for columns 1
        ' and 2 of the 27 row, with mode 1. The Protivnik = "0" pass swaps the Igrok and Protivnik
        ' tables, uses fAdvantage_prize_4Z and uses mode 2.
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim f As Integer
        Dim g As Integer
        Dim h As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim o As Integer
        Dim p As Integer
        Dim q As Integer
        Dim r As Integer
        Dim s As Integer
        Dim t As Integer
        Dim u As Integer
        Dim v As Integer
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer
        Dim z As Integer
        Dim aa As Integer
        Dim ab As Integer
        Dim ac As Integer
        Dim ad As Integer
        Dim ae As Integer
        Dim af As Integer
        Dim ag As Integer
        Dim ah As Integer
        Dim ai As Integer
        Dim aj As Integer
        '--------------------------------------------------------------------
        If myGlobalData.Igrok = "0" Then
            ' A count of 0 skips the whole pass. Column 0 (a) is the join key for every inner
            ' table, and columns 3, 4 and 5 (i, l, o) are the values the 27 row's columns 3 and 4
            ' must avoid.
            For s = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                a = myGlobalData.vPozicProtivnik20(s, 0)
                f = myGlobalData.vPozicProtivnik20(s, 1)
                i = myGlobalData.vPozicProtivnik20(s, 3)
                l = myGlobalData.vPozicProtivnik20(s, 4)
                o = myGlobalData.vPozicProtivnik20(s, 5)
                If True Then
                    ' Every vPozicProtivnik27 row is visited for each outer row, so the work grows
                    ' with the product of the two row counts.
                    For t = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                        b = myGlobalData.vPozicProtivnik27(t, 0)
                        ' Select Case b with the single Case a works as an equality test. Every 27
                        ' row whose column 0 equals the key a is processed, not just the first one
                        ' found.
                        Select Case b
                            Case a
                                c = myGlobalData.vPozicProtivnik27(t, 0)
                                g = myGlobalData.vPozicProtivnik27(t, 1)
                                j = myGlobalData.vPozicProtivnik27(t, 2)
                                m = myGlobalData.vPozicProtivnik27(t, 3)
                                p = myGlobalData.vPozicProtivnik27(t, 4)
                                ' Six pairwise inequalities: both column 3 (m) and column 4 (p) of
                                ' the 27 row must differ from all of i, l and o. For example, i=4,
                                ' l=7, o=9 with m=5, p=7 fails because p equals l, so nothing is
                                ' passed on for this 27 row.
                                If m <> i And m <> l And _
                                   m <> o And p <> i And p <> l And _
                                   p <> o Then
                                    ' Each vPozicIgrok24 row with the same key is tested on its
                                    ' own. Several matching rows, or a match here plus one in the
                                    ' vPozicIgrok20 loop below, each call fIf23_50 for the same g
                                    ' and j. b is reused as the scratch key holder.
                                    For v = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        b = myGlobalData.vPozicIgrok24(v, 0)
                                        Select Case b
                                            Case a
                                                d = myGlobalData.vPozicIgrok24(v, 1)
                                                h = myGlobalData.vPozicIgrok24(v, 4)
                                                k = myGlobalData.vPozicIgrok24(v, 5)
                                                n = myGlobalData.vPozicIgrok24(v, 2)
                                                q = myGlobalData.vPozicIgrok24(v, 3)
                                                r = myGlobalData.vPozicIgrok24(v, 0)
                                                ' Columns 1, 4 and 5 of the 24 row must all give
                                                ' False. VB Or does not short-circuit, so all three
                                                ' calls run even when the first already returns
                                                ' True.
                                                If Not (myGlobalData.f2.fAdvantage_loss(d) Or _
                                                    myGlobalData.f2.fAdvantage_loss(h) Or _
                                                    myGlobalData.f2.fAdvantage_loss(k)) Then
                                                    ' Columns 1 (g) and 2 (j) of the matched 27 row are
                                                    ' passed on with mode 1, the mode this Igrok = "0"
                                                    ' pass uses for every call.
                                                    Call fIf23_50(g, 1)
                                                    Call fIf23_50(j, 1)
                                                End If
                                        End Select
                                    Next v
                                    ' This is a second trigger, independent of the 24 loop: any
                                    ' vPozicIgrok20 row keyed a whose column 1 gets False from
                                    ' fAdvantage_loss causes the same two calls, whether or not
                                    ' the loop above already made them.
                                    For u = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                        b = myGlobalData.vPozicIgrok20(u, 0)
                                        Select Case b
                                            Case a
                                                e = myGlobalData.vPozicIgrok20(u, 1)
                                                If Not (myGlobalData.f2.fAdvantage_loss(e)) Then
                                                    ' These are the same g and j from the matched 27
                                                    ' row, with the same mode as in the 24 loop.
                                                    Call fIf23_50(g, 1)
                                                    Call fIf23_50(j, 1)
                                                End If
                                        End Select
                                    Next u
                                End If
                        End Select
                    Next t
                End If
            Next s
        End If
        '--------------------------------------------------------------------
        If myGlobalData.Protivnik = "0" Then
            ' Mirror of the pass above for Protivnik = "0". The outer rows now come from
            ' vPozicIgrok20 and vPozicIgrok27, and the checked rows from vPozicProtivnik24 and
            ' vPozicProtivnik20. The two If blocks are separate, so both passes run when Igrok and
            ' Protivnik are both "0".
            For s = 0 To myGlobalData.vNumPozicIgrok20 - 1
                a = myGlobalData.vPozicIgrok20(s, 0)
                f = myGlobalData.vPozicIgrok20(s, 1)
                i = myGlobalData.vPozicIgrok20(s, 3)
                l = myGlobalData.vPozicIgrok20(s, 4)
                o = myGlobalData.vPozicIgrok20(s, 5)
                If True Then
                    ' Only vPozicIgrok27 rows whose column 0 equals this row's key a continue past
                    ' the Select Case.
                    For t = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        b = myGlobalData.vPozicIgrok27(t, 0)
                        Select Case b
                            Case a
                                c = myGlobalData.vPozicIgrok27(t, 0)
                                g = myGlobalData.vPozicIgrok27(t, 1)
                                j = myGlobalData.vPozicIgrok27(t, 2)
                                m = myGlobalData.vPozicIgrok27(t, 3)
                                p = myGlobalData.vPozicIgrok27(t, 4)
                                ' Same rule as in the first pass: columns 3 and 4 of the
                                ' vPozicIgrok27 row must avoid columns 3, 4 and 5 of the
                                ' vPozicIgrok20 row.
                                If m <> i And m <> l And _
                                   m <> o And p <> i And p <> l And _
                                   p <> o Then
                                    ' Every vPozicProtivnik24 row sharing key a is checked
                                    ' separately, so duplicates lead to repeated calls.
                                    For v = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        b = myGlobalData.vPozicProtivnik24(v, 0)
                                        Select Case b
                                            Case a
                                                d = myGlobalData.vPozicProtivnik24(v, 1)
                                                h = myGlobalData.vPozicProtivnik24(v, 4)
                                                k = myGlobalData.vPozicProtivnik24(v, 5)
                                                n = myGlobalData.vPozicProtivnik24(v, 2)
                                                q = myGlobalData.vPozicProtivnik24(v, 3)
                                                r = myGlobalData.vPozicProtivnik24(v, 0)
                                                ' fAdvantage_prize_4Z replaces fAdvantage_loss in
                                                ' this pass. The calls are skipped if it returns
                                                ' True for any of columns 1, 4 and 5 of the
                                                ' vPozicProtivnik24 row.
                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(d) Or _
                                                    myGlobalData.f2.fAdvantage_prize_4Z(h) Or _
                                                    myGlobalData.f2.fAdvantage_prize_4Z(k)) Then
                                                    ' Mode 2 marks the calls made by the Protivnik = "0"
                                                    ' pass.
                                                    Call fIf23_50(g, 2)
                                                    Call fIf23_50(j, 2)
                                                End If
                                        End Select
                                    Next v
                                    ' Independent single-value check on column 1 of each
                                    ' vPozicProtivnik20 row keyed a, like the first pass's
                                    ' vPozicIgrok20 loop.
                                    For u = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                        b = myGlobalData.vPozicProtivnik20(u, 0)
                                        Select Case b
                                            Case a
                                                e = myGlobalData.vPozicProtivnik20(u, 1)
                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(e)) Then
                                                    Call fIf23_50(g, 2)
                                                    Call fIf23_50(j, 2)
                                                End If
                                        End Select
                                    Next u
                                End If
                        End Select
                    Next t
                End If
            Next s
        End If
        '--------------------------------------------------------------------
    End Sub
    '--------------------------------------------------------------------
    Private Sub fDangerousCagesAtDagger2()
        ' For each 24-table row whose columns 2 and 3 give False from fPosRoundPos, finds
        ' same-side 15 rows with that key whose column 3 equals one of those columns. It then
        ' finds the other side's 15 rows with the key, and that side's 20 rows keyed on their
        ' column 1 or 2. One fIf23_50 call follows only when the 20 row's column 1 and the 24
        ' row's column 1 each match one of a pair of columns of the first 15 row. Modes and
        ' advantage checks pair with Igrok and Protivnik as in fDangerousCagesAtDagger3.
        Dim a As Integer, b As Integer, c As Integer, d As Integer
        Dim e As Integer, f As Integer, g As Integer, h As Integer
        Dim i As Integer, j As Integer, k As Integer, l As Integer
        Dim m As Integer, n As Integer, o As Integer, p As Integer
        Dim q As Integer, r As Integer, s As Integer, t As Integer
        Dim u As Integer, v As Integer, w As Integer, x As Integer
        Dim y As Integer, z As Integer, aa As Integer, ab As Integer
        Dim ac As Integer, ad As Integer, ae As Integer, af As Integer
        Dim ag As Integer, ah As Integer, ai As Integer, aj As Integer
        Dim ak As Integer, al As Integer, am As Integer, an As Integer
        Dim ao As Integer, ap As Integer, aq As Integer, ar As Integer
        '--------------------------------------------------------------------
        If myGlobalData.Igrok = "0" Then
            ' Outer rows come from vPozicProtivnik24. Column 0 (x) is the key, column 1 (d) is
            ' later matched against the 15 row, and columns 2 and 3 (r, u) feed fPosRoundPos and
            ' the column-3 test.
            For aa = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                d = myGlobalData.vPozicProtivnik24(aa, 1)
                l = myGlobalData.vPozicProtivnik24(aa, 4)
                o = myGlobalData.vPozicProtivnik24(aa, 5)
                r = myGlobalData.vPozicProtivnik24(aa, 2)
                u = myGlobalData.vPozicProtivnik24(aa, 3)
                x = myGlobalData.vPozicProtivnik24(aa, 0)
                ' Rows for which fPosRoundPos(r, u) returns True are skipped entirely; only a
                ' False result lets the search go deeper.
                If Not myGlobalData.f2.fPosRoundPos(r, u) Then
                    For ab = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        e = myGlobalData.vPozicProtivnik15(ab, 0)
                        Select Case e
                            ' Only vPozicProtivnik15 rows whose column 0 equals the 24 row's key x
                            ' are used. e is reused as the scratch key holder in every nested
                            ' loop.
                            Case x
                                h = myGlobalData.vPozicProtivnik15(ab, 0)
                                m = myGlobalData.vPozicProtivnik15(ab, 1)
                                p = myGlobalData.vPozicProtivnik15(ab, 2)
                                s = myGlobalData.vPozicProtivnik15(ab, 6)
                                v = myGlobalData.vPozicProtivnik15(ab, 7)
                                y = myGlobalData.vPozicProtivnik15(ab, 3)
                                ' Column 3 of the 15 row must equal column 2 or column 3 of the 24
                                ' row. For example, r=12 and u=18 accept y=18 and reject y=13.
                                If y = r Or y = u Then
                                    ' The other side's 15 rows are joined on the same key x. Only
                                    ' their columns 1 and 2 (n, q) are used below, and both must
                                    ' get False from fAdvantage_loss.
                                    For ad = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        e = myGlobalData.vPozicIgrok15(ad, 0)
                                        Select Case e
                                            Case x
                                                i = myGlobalData.vPozicIgrok15(ad, 0)
                                                n = myGlobalData.vPozicIgrok15(ad, 1)
                                                q = myGlobalData.vPozicIgrok15(ad, 2)
                                                t = myGlobalData.vPozicIgrok15(ad, 6)
                                                w = myGlobalData.vPozicIgrok15(ad, 7)
                                                z = myGlobalData.vPozicIgrok15(ad, 3)
                                                If Not (myGlobalData.f2.fAdvantage_loss(n) Or _
                                                    myGlobalData.f2.fAdvantage_loss(q)) Then
                                                    ' Every vPozicIgrok20 row whose column 0 equals n or
                                                    ' q is tried, so one 15 row can produce two matches,
                                                    ' one for each of its columns.
                                                    For ac = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                        e = myGlobalData.vPozicIgrok20(ac, 0)
                                                        Select Case e
                                                            Case n, q
                                                                j = myGlobalData.vPozicIgrok20(ac, 1)
                                                                ' Column 1 (j) of the 20 row must get False from
                                                                ' fAdvantage_loss before the three matching steps
                                                                ' run.
                                                                If Not (myGlobalData.f2.fAdvantage_loss(j)) Then
                                                                    ' The af step stores in k the column of the 15 row
                                                                    ' that this 20 row did not match. For example, with
                                                                    ' n=5, q=9 and a 20 row keyed 9, k becomes 5. The
                                                                    ' Case already guarantees that e equals n or q, so
                                                                    ' af always ends as 1; when n equals q the first
                                                                    ' test wins and k is that same value.
                                                                    af = 0
                                                                    If af = 0 Then
                                                                        If e = n Then
                                                                            k = q
                                                                            af = 1
                                                                        End If
                                                                    End If
                                                                    If af = 0 Then
                                                                        If e = q Then
                                                                            k = n
                                                                            af = 1
                                                                        End If
                                                                    End If
                                                                    ' The ag step does the same for the 20 row's column
                                                                    ' 1 (j) against the first 15 row's columns 1 and 2
                                                                    ' (m, p). j=m gives f=p and j=p gives f=m; if
                                                                    ' neither matches, ag stays 0 and this 20 row is
                                                                    ' dropped.
                                                                    ag = 0
                                                                    If ag = 0 Then
                                                                        If j = m Then
                                                                            f = p
                                                                            ag = 1
                                                                        End If
                                                                    End If
                                                                    If ag = 0 Then
                                                                        If j = p Then
                                                                            f = m
                                                                            ag = 1
                                                                        End If
                                                                    End If
                                                                    ' The ah step matches the 24 row's column 1 (d)
                                                                    ' against the first 15 row's columns 6 and 7 (s, v)
                                                                    ' and takes the other one as g, the value later
                                                                    ' passed to fIf23_50. For example, s=30, v=31 and
                                                                    ' d=31 give g=30.
                                                                    ah = 0
                                                                    If ah = 0 Then
                                                                        If d = s Then
                                                                            g = v
                                                                            ah = 1
                                                                        End If
                                                                    End If
                                                                    If ah = 0 Then
                                                                        If d = v Then
                                                                            g = s
                                                                            ah = 1
                                                                        End If
                                                                    End If
                                                                    '----------------------------------------------------------------------------------------------
                                                                    If af = 1 And _
                                                                       ag = 1 And _
                                                                       ah = 1 Then
                                                                        '----------------------------------------------------------------------------------------------
                                                                        If Not (myGlobalData.f2.fAdvantage_loss(k)) Then
                                                                            ' Reached only when all three flags are 1 and the
                                                                            ' unmatched column k also gets False from
                                                                            ' fAdvantage_loss. The flags are reset for every 20
                                                                            ' row, so a g left over from an earlier row is never
                                                                            ' passed. Mode 1 belongs to the Igrok = "0" pass.
                                                                            Call fIf23_50(g, 1)
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next ac
                                                End If
                                        End Select
                                    Next ad
                                End If
                        End Select
                    Next ab
                End If
            Next aa
        End If
        '--------------------------------------------------------------------
        If myGlobalData.Protivnik = "0" Then
            ' Mirror for Protivnik = "0": the 24 rows and first 15 rows come from the Igrok
            ' tables, and the second 15 rows and the 20 rows from the Protivnik tables.
            For aa = 0 To myGlobalData.vNumPozicIgrok24 - 1
                d = myGlobalData.vPozicIgrok24(aa, 1)
                l = myGlobalData.vPozicIgrok24(aa, 4)
                o = myGlobalData.vPozicIgrok24(aa, 5)
                r = myGlobalData.vPozicIgrok24(aa, 2)
                u = myGlobalData.vPozicIgrok24(aa, 3)
                x = myGlobalData.vPozicIgrok24(aa, 0)
                ' Same fPosRoundPos filter, applied to columns 2 and 3 of the vPozicIgrok24 row.
                If Not myGlobalData.f2.fPosRoundPos(r, u) Then
                    For ab = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        e = myGlobalData.vPozicIgrok15(ab, 0)
                        Select Case e
                            Case x
                                h = myGlobalData.vPozicIgrok15(ab, 0)
                                m = myGlobalData.vPozicIgrok15(ab, 1)
                                p = myGlobalData.vPozicIgrok15(ab, 2)
                                s = myGlobalData.vPozicIgrok15(ab, 6)
                                v = myGlobalData.vPozicIgrok15(ab, 7)
                                y = myGlobalData.vPozicIgrok15(ab, 3)
                                ' Column 3 of the vPozicIgrok15 row must equal r or u, as in the
                                ' first pass.
                                If y = r Or y = u Then
                                    For ad = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        e = myGlobalData.vPozicProtivnik15(ad, 0)
                                        Select Case e
                                            Case x
                                                i = myGlobalData.vPozicProtivnik15(ad, 0)
                                                n = myGlobalData.vPozicProtivnik15(ad, 1)
                                                q = myGlobalData.vPozicProtivnik15(ad, 2)
                                                t = myGlobalData.vPozicProtivnik15(ad, 6)
                                                w = myGlobalData.vPozicProtivnik15(ad, 7)
                                                z = myGlobalData.vPozicProtivnik15(ad, 3)
                                                ' From here every advantage test uses
                                                ' fAdvantage_prize_4Z: on n and q, on the 20 row's
                                                ' column 1 and on the unmatched column k.
                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(n) Or _
                                                    myGlobalData.f2.fAdvantage_prize_4Z(q)) Then
                                                    For ac = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                        e = myGlobalData.vPozicProtivnik20(ac, 0)
                                                        Select Case e
                                                            Case n, q
                                                                j = myGlobalData.vPozicProtivnik20(ac, 1)
                                                                ' The three steps work as in the first pass. For
                                                                ' example, a 20 row keyed n whose column 1 equals p,
                                                                ' with d equal to s, gives k=q, f=m and g=v.
                                                                If Not (myGlobalData.f2.fAdvantage_prize_4Z(j)) Then
                                                                    af = 0
                                                                    If af = 0 Then
                                                                        If e = n Then
                                                                            k = q
                                                                            af = 1
                                                                        End If
                                                                    End If
                                                                    If af = 0 Then
                                                                        If e = q Then
                                                                            k = n
                                                                            af = 1
                                                                        End If
                                                                    End If
                                                                    ag = 0
                                                                    If ag = 0 Then
                                                                        If j = m Then
                                                                            f = p
                                                                            ag = 1
                                                                        End If
                                                                    End If
                                                                    If ag = 0 Then
                                                                        If j = p Then
                                                                            f = m
                                                                            ag = 1
                                                                        End If
                                                                    End If
                                                                    ah = 0
                                                                    If ah = 0 Then
                                                                        If d = s Then
                                                                            g = v
                                                                            ah = 1
                                                                        End If
                                                                    End If
                                                                    If ah = 0 Then
                                                                        If d = v Then
                                                                            g = s
                                                                            ah = 1
                                                                        End If
                                                                    End If
                                                                    '----------------------------------------------------------------------------------------------
                                                                    If af = 1 And _
                                                                       ag = 1 And _
                                                                       ah = 1 Then
                                                                        '----------------------------------------------------------------------------------------------
                                                                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(k)) Then
                                                                            ' Mode 2 belongs to the Protivnik = "0" pass. Only
                                                                            ' g, the unmatched one of columns 6 and 7 of the
                                                                            ' vPozicIgrok15 row, is passed.
                                                                            Call fIf23_50(g, 2)
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next ac
                                                End If
                                        End Select
                                    Next ad
                                End If
                        End Select
                    Next ab
                End If
            Next aa
        End If
        '--------------------------------------------------------------------
    End Sub
    '--------------------------------------------------------------------
    Private Sub fCombo70(ByVal n As Integer) '02.12.2007  |  30.07.2009
        ' Searches for one acceptable value and stops at the first one found. n = 2 scans the
        ' Igrok tables with fAdvantage_loss, n = 1 scans the Protivnik tables with
        ' fAdvantage_prize_4Z, and any other n does nothing. A 15 row keyed b supplies keys k and
        ' o. A 27 row with the same key supplies keys j and d plus columns 3 and 4 (r, v), which
        ' must differ from the 15 row's column 3. A 20 row keyed k or o and another keyed j or d
        ' must each have columns 3 to 5 free of r and v.
        Dim b As Integer, c As Integer, d As Integer
        Dim f As Integer, h As Integer, k As Integer
        Dim l As Integer, m As Integer, g As Integer
        Dim i As Integer, o As Integer, p As Integer
        Dim q As Integer, r As Integer, s As Integer
        Dim t As Integer, u As Integer, v As Integer
        Dim w As Integer, x As Integer, y As Integer
        Dim z As Integer, aa As Integer, ab As Integer
        Dim ac As Integer, ad As Integer, e As Integer
        Dim ae As Integer, af As Integer, ag As Integer
        Dim ah As Integer, ai As Integer, j As Integer
        Dim aj As Integer, ak As Integer, al As Integer
        Dim am As Integer, an As Integer, ao As Integer
        Dim ap As Integer
        '--------------------------------------------------------------------
        If n = 2 Then
            '--------------------------------------------------------------------
            For ac = 0 To myGlobalData.vNumPozicIgrok15 - 1
                ' Column 0 (b) joins with the 27 table, and columns 1 and 2 (k, o) are the keys
                ' for the first 20 row. Columns 6 and 7 (s, w) must both get False from the
                ' advantage test, and column 3 (aa) must differ from the 27 row's columns 3 and 4.
                b = myGlobalData.vPozicIgrok15(ac, 0)
                k = myGlobalData.vPozicIgrok15(ac, 1)
                o = myGlobalData.vPozicIgrok15(ac, 2)
                s = myGlobalData.vPozicIgrok15(ac, 6)
                w = myGlobalData.vPozicIgrok15(ac, 7)
                aa = myGlobalData.vPozicIgrok15(ac, 3)
                If Not (myGlobalData.f2.fAdvantage_loss(s) Or _
                    myGlobalData.f2.fAdvantage_loss(w)) Then
                    ' Every vPozicIgrok27 row keyed b is tried, so one 15 row can lead to several
                    ' candidates. c is reused as the scratch key holder in all three nested loops.
                    For ah = 0 To myGlobalData.vNumPozicIgrok27 - 1
                        c = myGlobalData.vPozicIgrok27(ah, 0)
                        Select Case c
                            Case b
                                e = myGlobalData.vPozicIgrok27(ah, 0)
                                j = myGlobalData.vPozicIgrok27(ah, 1)
                                d = myGlobalData.vPozicIgrok27(ah, 2)
                                r = myGlobalData.vPozicIgrok27(ah, 3)
                                v = myGlobalData.vPozicIgrok27(ah, 4)
                                ' For example, aa=6 rejects a 27 row with r=6 or v=6 and accepts
                                ' one with r=2, v=11.
                                If r <> aa And _
                                   v <> aa Then
                                    ' Each vPozicIgrok20 row keyed k or o is tried. Its columns 3
                                    ' to 5 (q, u, y) must contain neither r nor v, and its column
                                    ' 1 (g) must get False from fAdvantage_loss.
                                    For af = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                        c = myGlobalData.vPozicIgrok20(af, 0)
                                        Select Case c
                                            Case k, o
                                                h = c
                                                g = myGlobalData.vPozicIgrok20(af, 1)
                                                l = myGlobalData.vPozicIgrok20(af, 0)
                                                q = myGlobalData.vPozicIgrok20(af, 3)
                                                u = myGlobalData.vPozicIgrok20(af, 4)
                                                y = myGlobalData.vPozicIgrok20(af, 5)
                                                If r <> q And _
                                                   r <> u And _
                                                   r <> y And _
                                                   v <> q And _
                                                   v <> u And _
                                                   v <> y And _
                                                   Not myGlobalData.f2.fAdvantage_loss(g) Then
                                                    '----------------------------------------------------------------------------------------------------------------------------------------------
                                                    ai = 0
                                                    ' i receives whichever of k and o this 20 row did
                                                    ' not match; for example, k=3, o=8 and c=8 give i=3.
                                                    ' The Case guarantees that one of the tests holds,
                                                    ' so ai ends as 1; when k equals o, i is that same
                                                    ' value.
                                                    If ai = 0 Then
                                                        If c = k Then
                                                            i = o
                                                            ai = 1
                                                        End If
                                                    End If
                                                    If ai = 0 Then
                                                        If c = o Then
                                                            i = k
                                                            ai = 1
                                                        End If
                                                    End If
                                                    '----------------------------------------------------------------------------------------------
                                                    If ai = 1 Then
                                                        '----------------------------------------------------------------------------------------------
                                                        If Not (myGlobalData.f2.fAdvantage_loss(i)) Then
                                                            ' The second scan of vPozicIgrok20 runs only when i
                                                            ' gets False from fAdvantage_loss. It overwrites c,
                                                            ' but the first scan's c is not needed once i is
                                                            ' set, and the next round of the af loop reloads c.
                                                            For ag = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                c = myGlobalData.vPozicIgrok20(ag, 0)
                                                                Select Case c
                                                                    Case j, d
                                                                        f = myGlobalData.vPozicIgrok20(ag, 1)
                                                                        m = myGlobalData.vPozicIgrok20(ag, 0)
                                                                        p = myGlobalData.vPozicIgrok20(ag, 3)
                                                                        t = myGlobalData.vPozicIgrok20(ag, 4)
                                                                        x = myGlobalData.vPozicIgrok20(ag, 5)
                                                                        ' The second 20 row, keyed j or d, must also have
                                                                        ' columns 3 to 5 (p, t, x) free of r and v, and a
                                                                        ' column 1 (f) that gets False from fAdvantage_loss.
                                                                        If p <> r And _
                                                                           p <> v And _
                                                                           t <> r And _
                                                                           t <> v And _
                                                                           x <> r And _
                                                                           x <> v And _
                                                                           Not myGlobalData.f2.fAdvantage_loss(f) Then
                                                                            ' z is whichever of j and d this row did not match,
                                                                            ' found the same way as i from k and o; for example,
                                                                            ' j=10, d=15 and c=10 give z=15.
                                                                            aj = 0
                                                                            If aj = 0 Then
                                                                                If c = j Then
                                                                                    z = d
                                                                                    aj = 1
                                                                                End If
                                                                            End If
                                                                            If aj = 0 Then
                                                                                If c = d Then
                                                                                    z = j
                                                                                    aj = 1
                                                                                End If
                                                                            End If
                                                                            If aj = 1 Then
                                                                                If Not (myGlobalData.f2.fAdvantage_loss(z)) Then
                                                                                    ' Only when z also gets False from fAdvantage_loss
                                                                                    ' is fCourseIsResolved_2 asked about c, the key of
                                                                                    ' the second 20 row, with the same n. A False result
                                                                                    ' lets the scan continue with the next row.
                                                                                    Dim vFlag2 As Boolean = myGlobalData.f2.fCourseIsResolved_2(c, n) 'ver.1.0.6899.15834  05.01.2010
                                                                                    If vFlag2 Then
                                                                                        ' The first accepted key is stored in
                                                                                        ' myGlobalData.vPozicIgrok and vFlag3 is set to 1.
                                                                                        ' Exit Sub ends the whole search, so later rows are
                                                                                        ' never examined.
                                                                                        myGlobalData.vPozicIgrok = c
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next ag
                                                        End If
                                                        '----------------------------------------------------------------------------------------------
                                                    End If
                                                    '----------------------------------------------------------------------------------------------
                                                End If
                                        End Select
                                    Next af
                                End If
                        End Select
                    Next ah
                End If
            Next ac
            '--------------------------------------------------------------------
        End If
        '--------------------------------------------------------------------
        If n = 1 Then
            '--------------------------------------------------------------------
            ad = 0
            ' Makes up to two passes over the same Protivnik tables, counted by ad. Pass 0 accepts
            ' a combination only if fCheck_FineTuning_3_Protivnik approves i, and then stores i.
            ' Pass 1 runs only if pass 0 stored nothing; it accepts through fCourseIsResolved_2
            ' and stores c. The filter chain in each pass is the n = 2 chain, with
            ' fAdvantage_prize_4Z in place of fAdvantage_loss.
            Do
                '--------------------------------------------------------------------
                For ac = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    ' Columns are read as in the n = 2 branch: b is the key, k and o are the keys
                    ' for the first 20 row, s and w are tested, and aa is compared with the 27
                    ' row's columns 3 and 4.
                    b = myGlobalData.vPozicProtivnik15(ac, 0)
                    k = myGlobalData.vPozicProtivnik15(ac, 1)
                    o = myGlobalData.vPozicProtivnik15(ac, 2)
                    s = myGlobalData.vPozicProtivnik15(ac, 6)
                    w = myGlobalData.vPozicProtivnik15(ac, 7)
                    aa = myGlobalData.vPozicProtivnik15(ac, 3)
                    If Not (myGlobalData.f2.fAdvantage_prize_4Z(s) Or _
                            myGlobalData.f2.fAdvantage_prize_4Z(w)) Then
                        ' Every vPozicProtivnik27 row keyed b is tried, on both passes.
                        For ah = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                            c = myGlobalData.vPozicProtivnik27(ah, 0)
                            Select Case c
                                Case b
                                    e = myGlobalData.vPozicProtivnik27(ah, 0)
                                    j = myGlobalData.vPozicProtivnik27(ah, 1)
                                    d = myGlobalData.vPozicProtivnik27(ah, 2)
                                    r = myGlobalData.vPozicProtivnik27(ah, 3)
                                    v = myGlobalData.vPozicProtivnik27(ah, 4)
                                    If r <> aa And _
                                       v <> aa Then
                                        ' First vPozicProtivnik20 scan, over rows keyed k or o,
                                        ' with the same test that columns 3 to 5 are free of r and
                                        ' v.
                                        For af = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                            c = myGlobalData.vPozicProtivnik20(af, 0)
                                            Select Case c
                                                Case k, o
                                                    h = c
                                                    g = myGlobalData.vPozicProtivnik20(af, 1)
                                                    l = myGlobalData.vPozicProtivnik20(af, 0)
                                                    q = myGlobalData.vPozicProtivnik20(af, 3)
                                                    u = myGlobalData.vPozicProtivnik20(af, 4)
                                                    y = myGlobalData.vPozicProtivnik20(af, 5)
                                                    If r <> q And _
                                                       r <> u And _
                                                       r <> y And _
                                                       v <> q And _
                                                       v <> u And _
                                                       v <> y And _
                                                       Not myGlobalData.f2.fAdvantage_prize_4Z(g) Then
                                                        '----------------------------------------------------------------------------------------------------------------------------------------------
                                                        ai = 0
                                                        ' i is the unmatched one of k and o. On pass 0 this
                                                        ' value, not a table key c, is the one that may be
                                                        ' stored.
                                                        If ai = 0 Then
                                                            If c = k Then
                                                                i = o
                                                                ai = 1
                                                            End If
                                                        End If
                                                        If ai = 0 Then
                                                            If c = o Then
                                                                i = k
                                                                ai = 1
                                                            End If
                                                        End If
                                                        '----------------------------------------------------------------------------------------------
                                                        If ai = 1 Then
                                                            '----------------------------------------------------------------------------------------------
                                                            If Not (myGlobalData.f2.fAdvantage_prize_4Z(i)) Then
                                                                ' Second vPozicProtivnik20 scan, over rows keyed j
                                                                ' or d; it is reached only when i gets False from
                                                                ' fAdvantage_prize_4Z.
                                                                For ag = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                    c = myGlobalData.vPozicProtivnik20(ag, 0)
                                                                    Select Case c
                                                                        Case j, d
                                                                            f = myGlobalData.vPozicProtivnik20(ag, 1)
                                                                            m = myGlobalData.vPozicProtivnik20(ag, 0)
                                                                            p = myGlobalData.vPozicProtivnik20(ag, 3)
                                                                            t = myGlobalData.vPozicProtivnik20(ag, 4)
                                                                            x = myGlobalData.vPozicProtivnik20(ag, 5)
                                                                            If p <> r And _
                                                                               p <> v And _
                                                                               t <> r And _
                                                                               t <> v And _
                                                                               x <> r And _
                                                                               x <> v And _
                                                                               Not myGlobalData.f2.fAdvantage_prize_4Z(f) Then
                                                                                ' z is the unmatched one of j and d, as in the n = 2
                                                                                ' branch.
                                                                                aj = 0
                                                                                If aj = 0 Then
                                                                                    If c = j Then
                                                                                        z = d
                                                                                        aj = 1
                                                                                    End If
                                                                                End If
                                                                                If aj = 0 Then
                                                                                    If c = d Then
                                                                                        z = j
                                                                                        aj = 1
                                                                                    End If
                                                                                End If
                                                                                If aj = 1 Then
                                                                                    If Not (myGlobalData.f2.fAdvantage_prize_4Z(z)) Then
                                                                                        ' Pass 0 asks fCheck_FineTuning_3_Protivnik about i.
                                                                                        ' When that returns False, the scan just continues
                                                                                        ' with the next row, so a later combination can
                                                                                        ' still be accepted on this pass.
                                                                                        If ad = 0 Then
                                                                                            If myGlobalData.f2.fCheck_FineTuning_3_Protivnik(i) Then 'ver.1.0.7151.15138  16.08.2009
                                                                                                ' Exit Do leaves both the scan and the pass loop.
                                                                                                ' Nothing follows the loop, so the sub returns with
                                                                                                ' i in vPozicIgrok and vFlag3 set to 1.
                                                                                                myGlobalData.vPozicIgrok = i
                                                                                                vFlag3 = 1
                                                                                                Exit Do
                                                                                            End If
                                                                                        End If
                                                                                        ' Pass 1 asks fCourseIsResolved_2 about c, the key
                                                                                        ' of the second 20 row, with n = 1; this is the same
                                                                                        ' check the n = 2 branch uses.
                                                                                        If ad = 1 Then
                                                                                            Dim vFlag2 As Boolean = myGlobalData.f2.fCourseIsResolved_2(c, n) 'ver.1.0.6899.15834  05.01.2010
                                                                                            If vFlag2 Then
                                                                                                ' Stores c and stops, as on pass 0.
                                                                                                myGlobalData.vPozicIgrok = c
                                                                                                vFlag3 = 1
                                                                                                Exit Do
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next ag
                                                            End If
                                                            '----------------------------------------------------------------------------------------------
                                                        End If
                                                        '----------------------------------------------------------------------------------------------
                                                    End If
                                            End Select
                                        Next af
                                    End If
                            End Select
                        Next ah
                    End If
                Next ac
                ' Reached when a full scan ended without Exit Do. After pass 0, ad becomes 1 and
                ' Continue Do restarts the scan. After pass 1, Exit Do ends the loop, so the Do
                ' runs at most twice and leaves vPozicIgrok and vFlag3 unchanged when nothing is
                ' accepted.
                If ad = 0 Then
                    ad = ad + 1
                    Continue Do 'ver.1.0.7151.15138  16.08.2009
                End If
                Exit Do
            Loop
            '--------------------------------------------------------------------
        End If
        '--------------------------------------------------------------------
    End Sub
    '--------------------------------------------------------------------
End Class
