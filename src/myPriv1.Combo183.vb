' Searches tabulated position records for a chain rooted at one value and selects the root of the
' first chain whose listed values all pass the side's test. With n = 2 and Igrok = "0" it walks
' vPozicIgrok24 and vPozicIgrok15 and tests values with f2.fAdvantage_loss. With n = 1 and
' Protivnik = "0" it walks the vPozicProtivnik tables and tests with f2.fAdvantage_prize_4Z. A
' chain is one 24-table row for root dd, two distinct 15-table rows also keyed by dd, and a third
' 15-table row keyed by an end of the second. A hit writes dd to vPozicIgrok, sets vFlag3 to 1 and
' returns; otherwise both fields keep their values.
Partial Public Class myPriv1

    ''' <summary>
    ''' n picks the branch: 2 runs the first search, 1 the second, and any other value returns
    ''' without touching state. Single-letter locals are reused across loop levels, so each is
    ''' tested before a deeper level reassigns it.
    ''' </summary>
    Private Sub fCombo183(ByVal n As Integer)
        Dim a, b, c, e, f, g, h, i, j, k, l, m, n1, o, p, q, r, s, u, v, w, x, y, z As Integer
        Dim aa, cc, dd, ff, gg, hh, jj, kk, ll As Integer
        If n = 2 Then
            If Igrok = "0" Then

                ' Each vPozicIgrok24 row proposes dd from column 0. Columns 1, 4 and 5 must all
                ' fail fAdvantage_loss, and columns 2 and 3 (c, h) are values that no later row's
                ' column 3 may repeat. A count of zero skips the loop.
                For aa = 0 To vNumPozicIgrok24 - 1
                    o = vPozicIgrok24(aa, 1)
                    u = vPozicIgrok24(aa, 4)
                    y = vPozicIgrok24(aa, 5)
                    c = vPozicIgrok24(aa, 2)
                    h = vPozicIgrok24(aa, 3)
                    dd = vPozicIgrok24(aa, 0)
                    ' VB And does not short-circuit, so all three fAdvantage_loss calls run even
                    ' when the first is already true.
                    If Not f2.fAdvantage_loss(o) And Not f2.fAdvantage_loss(u) And Not f2.fAdvantage_loss(y) Then
                        ' Scans the whole 15-table, and the Select Case acts as a filter: only
                        ' rows whose column 0 equals dd go further.
                        For gg = 0 To vNumPozicIgrok15 - 1
                            i = vPozicIgrok15(gg, 0)
                            Select Case i
                                Case dd
                                    j = vPozicIgrok15(gg, 0)
                                    p = vPozicIgrok15(gg, 1)
                                    v = vPozicIgrok15(gg, 2)
                                    a = vPozicIgrok15(gg, 6)
                                    e = vPozicIgrok15(gg, 7)
                                    ff = vPozicIgrok15(gg, 3)
                                    ' The first branch row's column 3 must differ from c and h,
                                    ' and its columns 6 and 7 must fail fAdvantage_loss. Its
                                    ' columns 1 and 2 (p, v) are kept for the pairing test further
                                    ' down.
                                    If ff <> c And ff <> h And Not f2.fAdvantage_loss(a) And Not f2.fAdvantage_loss(e) Then
                                        ' Rescans from the start, so the gg row is met again, but
                                        ' it fails because its column 3 equals ff. Pairs are
                                        ' therefore tried in both orders, e.g. rows 3 then 8 and 8
                                        ' then 3.
                                        For jj = 0 To vNumPozicIgrok15 - 1
                                            i = vPozicIgrok15(jj, 0)
                                            Select Case i
                                                Case dd
                                                    k = vPozicIgrok15(jj, 0)
                                                    q = vPozicIgrok15(jj, 1)
                                                    z = vPozicIgrok15(jj, 2)
                                                    b = vPozicIgrok15(jj, 6)
                                                    f = vPozicIgrok15(jj, 7)
                                                    hh = vPozicIgrok15(jj, 3)
                                                    If hh <> c And hh <> h And hh <> ff And Not f2.fAdvantage_loss(b) And Not f2.fAdvantage_loss(f) Then
                                                        ' Third level: rows keyed by either end (q or z) of
                                                        ' the second row. Their column 3 must be new against
                                                        ' c, h, ff and hh, so one chain holds four distinct
                                                        ' column-3 values.
                                                        For ll = 0 To vNumPozicIgrok15 - 1
                                                            i = vPozicIgrok15(ll, 0)
                                                            Select Case i
                                                                Case q, z
                                                                    l = vPozicIgrok15(ll, 0)
                                                                    r = vPozicIgrok15(ll, 1)
                                                                    w = vPozicIgrok15(ll, 2)
                                                                    cc = vPozicIgrok15(ll, 6)
                                                                    g = vPozicIgrok15(ll, 7)
                                                                    kk = vPozicIgrok15(ll, 3)
                                                                    If kk <> c And kk <> h And kk <> ff And kk <> hh And Not f2.fAdvantage_loss(cc) And Not f2.fAdvantage_loss(g) Then
                                                                        ' n1 becomes the end of the second row that is not
                                                                        ' the third row's key: with q = 5, z = 7 and a key
                                                                        ' of 7, n1 is 5. If q equals z the first test wins
                                                                        ' and n1 is z, the same value. The Case guarantees i
                                                                        ' is q or z, so m always ends at 1.
                                                                        m = 0
                                                                        If m = 0 Then
                                                                            If i = q Then n1 = z : m = 1
                                                                        End If
                                                                        If m = 0 Then
                                                                            If i = z Then n1 = q : m = 1
                                                                        End If
                                                                        If m = 1 Then
                                                                            If Not f2.fAdvantage_loss(n1) Then
                                                                                ' b was read from column 6 and already tested, and
                                                                                ' is reused here as a matched flag. The tests look
                                                                                ' for an end shared by the first row (p, v) and the
                                                                                ' third row (r, w), and the first match wins in the
                                                                                ' order r=p, r=v, w=p, w=v. s becomes the first
                                                                                ' row's other end and x the third row's other end.
                                                                                ' Example: p = 10, v = 11, r = 11, w = 20 gives s =
                                                                                ' 10, x = 20. With no shared end b stays 0 and the
                                                                                ' chain is dropped.
                                                                                b = 0
                                                                                If b = 0 Then
                                                                                    If r = p Then s = v : x = w : b = 1
                                                                                End If
                                                                                If b = 0 Then
                                                                                    If r = v Then s = p : x = w : b = 1
                                                                                End If
                                                                                If b = 0 Then
                                                                                    If w = p Then s = v : x = r : b = 1
                                                                                End If
                                                                                If b = 0 Then
                                                                                    If w = v Then s = p : x = r : b = 1
                                                                                End If
                                                                                If b = 1 Then
                                                                                    If Not f2.fAdvantage_loss(s) And Not f2.fAdvantage_loss(x) Then
                                                                                        ' And binds tighter than Or, so the test reads
                                                                                        ' (Igrok = "+" And Not danger) Or Igrok = "0". The
                                                                                        ' outer test required Igrok = "0", so acceptance
                                                                                        ' rests on fCourseIsResolved_2(dd, n). The danger
                                                                                        ' check is still called, because And and Or evaluate
                                                                                        ' every operand.
                                                                                        If (f2.fCourseIsResolved_2(dd, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(dd) Or Igrok = "0")) Then
                                                                                            ' Only the first qualifying chain counts. Exit Sub
                                                                                            ' leaves every loop, so later rows and the n = 1
                                                                                            ' branch are not examined.
                                                                                            vPozicIgrok = dd
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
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
                    End If
                Next
            End If
        End If
        ' Mirrors the search above over the vPozicProtivnik tables, with f2.fAdvantage_prize_4Z in
        ' each place fAdvantage_loss was used. Column layout, distinctness rules, the n1 choice
        ' and the pairing order are the same.
        If n = 1 Then
            If Protivnik = "0" Then

                For aa = 0 To vNumPozicProtivnik24 - 1
                    o = vPozicProtivnik24(aa, 1)
                    u = vPozicProtivnik24(aa, 4)
                    y = vPozicProtivnik24(aa, 5)
                    c = vPozicProtivnik24(aa, 2)
                    h = vPozicProtivnik24(aa, 3)
                    dd = vPozicProtivnik24(aa, 0)
                    ' All three columns must fail fAdvantage_prize_4Z before root dd is explored,
                    ' and all three calls run since And does not short-circuit.
                    If Not f2.fAdvantage_prize_4Z(o) And Not f2.fAdvantage_prize_4Z(u) And Not f2.fAdvantage_prize_4Z(y) Then
                        For gg = 0 To vNumPozicProtivnik15 - 1
                            i = vPozicProtivnik15(gg, 0)
                            Select Case i
                                Case dd
                                    j = vPozicProtivnik15(gg, 0)
                                    p = vPozicProtivnik15(gg, 1)
                                    v = vPozicProtivnik15(gg, 2)
                                    a = vPozicProtivnik15(gg, 6)
                                    e = vPozicProtivnik15(gg, 7)
                                    ff = vPozicProtivnik15(gg, 3)
                                    If ff <> c And ff <> h And Not f2.fAdvantage_prize_4Z(a) And Not f2.fAdvantage_prize_4Z(e) Then
                                        For jj = 0 To vNumPozicProtivnik15 - 1
                                            i = vPozicProtivnik15(jj, 0)
                                            Select Case i
                                                Case dd
                                                    k = vPozicProtivnik15(jj, 0)
                                                    q = vPozicProtivnik15(jj, 1)
                                                    z = vPozicProtivnik15(jj, 2)
                                                    b = vPozicProtivnik15(jj, 6)
                                                    f = vPozicProtivnik15(jj, 7)
                                                    hh = vPozicProtivnik15(jj, 3)
                                                    If hh <> c And hh <> h And hh <> ff And Not f2.fAdvantage_prize_4Z(b) And Not f2.fAdvantage_prize_4Z(f) Then
                                                        For ll = 0 To vNumPozicProtivnik15 - 1
                                                            i = vPozicProtivnik15(ll, 0)
                                                            Select Case i
                                                                Case q, z
                                                                    l = vPozicProtivnik15(ll, 0)
                                                                    r = vPozicProtivnik15(ll, 1)
                                                                    w = vPozicProtivnik15(ll, 2)
                                                                    cc = vPozicProtivnik15(ll, 6)
                                                                    g = vPozicProtivnik15(ll, 7)
                                                                    kk = vPozicProtivnik15(ll, 3)
                                                                    ' As above, the third row's column 3 must differ
                                                                    ' from c, h, ff and hh, and its columns 6 and 7 must
                                                                    ' fail fAdvantage_prize_4Z.
                                                                    If kk <> c And kk <> h And kk <> ff And kk <> hh And Not f2.fAdvantage_prize_4Z(cc) And Not f2.fAdvantage_prize_4Z(g) Then
                                                                        m = 0
                                                                        If m = 0 Then
                                                                            If i = q Then n1 = z : m = 1
                                                                        End If
                                                                        If m = 0 Then
                                                                            If i = z Then n1 = q : m = 1
                                                                        End If
                                                                        If m = 1 Then
                                                                            If Not f2.fAdvantage_prize_4Z(n1) Then
                                                                                b = 0
                                                                                If b = 0 Then
                                                                                    If r = p Then s = v : x = w : b = 1
                                                                                End If
                                                                                If b = 0 Then
                                                                                    If r = v Then s = p : x = w : b = 1
                                                                                End If
                                                                                If b = 0 Then
                                                                                    If w = p Then s = v : x = r : b = 1
                                                                                End If
                                                                                If b = 0 Then
                                                                                    If w = v Then s = p : x = r : b = 1
                                                                                End If
                                                                                If b = 1 Then
                                                                                    ' s and x are the outer ends of the chain found by
                                                                                    ' the pairing tests, and both must fail
                                                                                    ' fAdvantage_prize_4Z.
                                                                                    If Not f2.fAdvantage_prize_4Z(s) And Not f2.fAdvantage_prize_4Z(x) Then
                                                                                        ' Unlike the n = 2 branch, this one needs
                                                                                        ' fCourseIsResolved_2 to hold for dd with both n
                                                                                        ' (here 1) and 2. It tests Igrok rather than
                                                                                        ' Protivnik, so when Igrok is "+" the danger check
                                                                                        ' on dd can still reject the hit.
                                                                                        If (f2.fCourseIsResolved_2(dd, n) And f2.fCourseIsResolved_2(dd, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(dd) Or Igrok = "0")) Then
                                                                                            ' A hit from this branch is written to the same
                                                                                            ' outputs as the first branch, vPozicIgrok and
                                                                                            ' vFlag3.
                                                                                            vPozicIgrok = dd
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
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
                    End If
                Next
            End If
        End If
    End Sub
End Class
