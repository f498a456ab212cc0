' Searches two position tables for a value a1 that can be returned as the chosen position, by
' building a chain of matching rows and screening each value on it with an f2 predicate. A row of
' the "24" table gives a1. Two different rows of the "15" table that are keyed on a1 and agree in
' column 3 each lead back into the 24 table through their column 1 and 2 values. The column 0
' values found there must cross-match the column 6 and 7 pairs of those 15-table rows. The first
' chain that passes every check stores a1 in vPozicIgrok, sets vFlag3 to 1 and returns at once.
' n=2 searches the Igrok tables using fAdvantage_loss, and n=1 searches the Protivnik tables using
' fAdvantage_prize_4Z.
Partial Public Class myPriv1

    ''' <summary>
    ''' The only outputs are vPozicIgrok and vFlag3, written together just before Exit Sub when a
    ''' chain matches. Any n other than 1 or 2 skips both If blocks and changes nothing. Since a
    ''' match exits at once, table order decides which a1 wins: the earliest f, then p, q, w and v
    ''' in row order. vFlag3 is never cleared here, so a caller that needs to know whether this call
    ''' matched must reset it beforehand.
    ''' </summary>
    Private Sub fCombo141(ByVal n As Integer)

        ' f, w and v index rows of the 24 table of the active branch, and p and q index rows of
        ' its 15 table. They are the counters of the five nested loops.
        Dim f As Integer
        Dim p As Integer
        Dim q As Integer
        Dim w As Integer
        Dim v As Integer

        ' a, b, d and e record whether a "take the other member" lookup below succeeded (1) or not
        ' (0), and h, i, j and k receive the member it picked. g holds the column 0 value of the
        ' row that Select Case is currently matching.
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        Dim e As Integer
        Dim g As Integer
        Dim h As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' These hold values copied out of table rows. Within a branch, j1/h1/j2/j3 and w1/h2/w2/w3
        ' are columns 1, 2, 6 and 7 of the first and second 15-table rows, and k2/p3 are their
        ' column 3. f1 and f3 are the column 0 values of the 24-table rows reached through them.
        Dim p3 As Integer
        Dim q1 As Integer
        Dim q2 As Integer
        Dim q3 As Integer
        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer
        Dim a1 As Integer
        Dim a2 As Integer
        Dim a3 As Integer
        Dim f1 As Integer
        Dim f3 As Integer
        Dim x1 As Integer
        Dim x2 As Integer
        Dim x3 As Integer
        Dim w1 As Integer
        Dim w2 As Integer
        Dim w3 As Integer
        Dim b1 As Integer
        Dim b2 As Integer
        Dim i1 As Integer
        Dim i2 As Integer
        Dim j1 As Integer
        Dim j2 As Integer
        Dim j3 As Integer
        Dim h1 As Integer
        Dim h2 As Integer
        Dim k1 As Integer
        Dim k2 As Integer
        Dim k3 As Integer

        ' Runs the chain search on vPozicIgrok24 and vPozicIgrok15. A candidate value is rejected
        ' wherever f2.fAdvantage_loss returns True for it. Only rows below vNumPozicIgrok24 and
        ' vNumPozicIgrok15 are read, so a count of 0 means no search.
        If n = 2 Then
            '"ИИ: стратегия №4 - варианты с рамкой"

            For f = 0 To vNumPozicIgrok24 - 1

                ' Row f supplies the anchor. a1 (column 0) is both the key for the two 15-table
                ' scans and the value reported on success, and only columns 4 and 5 are screened
                ' at this level.
                q2 = vPozicIgrok24(f, 1)   'верхняя "Игроку"
                v2 = vPozicIgrok24(f, 4)
                a2 = vPozicIgrok24(f, 5)

                q1 = vPozicIgrok24(f, 2)   'номинал нижней пары "Игроку"
                v1 = vPozicIgrok24(f, 3)
                a1 = vPozicIgrok24(f, 0)

                ' VB's Or evaluates both operands, so fAdvantage_loss runs for both v2 and a2 even
                ' when the first call already returns True. Row f is skipped if either value is
                ' flagged.
                If Not (f2.fAdvantage_loss(v2) Or f2.fAdvantage_loss(a2)) Then

                    ' First scan of the 15 table. Each row whose column 0 equals a1 becomes the
                    ' first partner, and rows with any other key fall through the Select Case
                    ' untouched.
                    For p = 0 To vNumPozicIgrok15 - 1

                        g = vPozicIgrok15(p, 0)
                        Select Case g
                            Case a1

                                ' From the first partner row, j1 and h1 are later used as column 0
                                ' keys into the 24 table. j2 and j3 form the pair that f3 must
                                ' hit, and k2 must equal the second partner's column 3.
                                k1 = vPozicIgrok15(p, 0)
                                j1 = vPozicIgrok15(p, 1)
                                h1 = vPozicIgrok15(p, 2)
                                j2 = vPozicIgrok15(p, 6)
                                j3 = vPozicIgrok15(p, 7)
                                k2 = vPozicIgrok15(p, 3)

                                If True Then
                                    ' Second scan over the same 15-table rows, again keyed on a1.
                                    ' Every ordered pair of a1 rows is therefore tried, including
                                    ' q = p and q before p.
                                    For q = 0 To vNumPozicIgrok15 - 1
                                        g = vPozicIgrok15(q, 0)
                                        Select Case g
                                            Case a1
                                                k3 = vPozicIgrok15(q, 0)
                                                w1 = vPozicIgrok15(q, 1)
                                                h2 = vPozicIgrok15(q, 2)
                                                w2 = vPozicIgrok15(q, 6)
                                                w3 = vPozicIgrok15(q, 7)
                                                p3 = vPozicIgrok15(q, 3)

                                                ' Rejects the second row when its columns 6 and 7
                                                ' hold the first row's pair in either order. For
                                                ' example, j2=3, j3=5 with w2=5, w3=3 is rejected,
                                                ' while w2=5, w3=7 goes on. A row compared with
                                                ' itself always fails here, so the two partners
                                                ' always differ in that pair.
                                                If (w2 = j2 And w3 = j3) Or (w2 = j3 And w3 = j2) Then
                                                Else
                                                    ' The two partner rows must agree on column 3. With
                                                    ' k2=2, a second row with p3=2 continues and one
                                                    ' with p3=4 is skipped.
                                                    If p3 = k2 Then
                                                        ' Third scan, of the 24 table, for rows whose column
                                                        ' 0 equals j1 or h1 from the first partner. A row
                                                        ' equal to either is handled once, because Select
                                                        ' Case runs only the first matching Case.
                                                        For w = 0 To vNumPozicIgrok24 - 1
                                                            g = vPozicIgrok24(w, 0)

                                                            Select Case g
                                                                Case j1, h1
                                                                    x1 = vPozicIgrok24(w, 1)   'верхняя за которую - платим
                                                                    x2 = vPozicIgrok24(w, 4)
                                                                    x3 = vPozicIgrok24(w, 5)

                                                                    i1 = vPozicIgrok24(w, 2)   'номинал нижней пары - платим
                                                                    b1 = vPozicIgrok24(w, 3)
                                                                    f1 = vPozicIgrok24(w, 0)

                                                                    ' Only columns 4 and 5 of this row are screened. Its
                                                                    ' column 0 is kept as f1 for the later cross-check
                                                                    ' against the second partner's w2/w3 pair.
                                                                    If Not (f2.fAdvantage_loss(x2) Or f2.fAdvantage_loss(x3)) Then

                                                                        ' Sets h to the member of the j1/h1 pair that this
                                                                        ' row did not match. For example, j1=4 and h1=9 with
                                                                        ' a row keyed 9 gives h=4. If j1 = h1, the first
                                                                        ' test wins and h equals g. The row was selected by
                                                                        ' Case j1, h1, so one test always matches and a is 1
                                                                        ' afterwards.
                                                                        a = 0
                                                                        If a = 0 Then
                                                                            If g = j1 Then
                                                                                h = h1
                                                                                a = 1
                                                                            End If
                                                                        End If
                                                                        If a = 0 Then
                                                                            If g = h1 Then
                                                                                h = j1
                                                                                a = 1
                                                                            End If
                                                                        End If

                                                                        If a = 1 Then
                                                                            ' The partner value h must also pass
                                                                            ' fAdvantage_loss, in addition to this row's own
                                                                            ' columns.
                                                                            If Not f2.fAdvantage_loss(h) Then

                                                                                ' Fourth scan of the 24 table, nested inside the
                                                                                ' third, for rows keyed on w1 or h2 from the second
                                                                                ' partner. The work done grows with the product of
                                                                                ' the matching rows at every level.
                                                                                For v = 0 To vNumPozicIgrok24 - 1

                                                                                    g = vPozicIgrok24(v, 0)
                                                                                    Select Case g
                                                                                        Case w1, h2
                                                                                            q3 = vPozicIgrok24(v, 1)   'верхняя за которую - платим
                                                                                            v3 = vPozicIgrok24(v, 4)
                                                                                            a3 = vPozicIgrok24(v, 5)

                                                                                            i2 = vPozicIgrok24(v, 2)   'номинал нижней пары берём по ходу 2-го погона - не платим
                                                                                            b2 = vPozicIgrok24(v, 3)
                                                                                            f3 = vPozicIgrok24(v, 0)   'масть нижней пары по ходу 2-го погона

                                                                                            ' Three columns (1, 4 and 5) are screened here, one
                                                                                            ' more than in the third scan. Column 0 is kept as
                                                                                            ' f3 for matching against the first partner's j2/j3
                                                                                            ' pair.
                                                                                            If Not (f2.fAdvantage_loss(q3) Or f2.fAdvantage_loss(v3) Or f2.fAdvantage_loss(a3)) Then

                                                                                                ' Same choice as for h, applied to w1/h2. i becomes
                                                                                                ' whichever of the two this row's column 0 did not
                                                                                                ' equal; for example, w1=6, h2=2 and g=6 give i=2.
                                                                                                b = 0
                                                                                                If b = 0 Then
                                                                                                    If g = w1 Then
                                                                                                        i = h2
                                                                                                        b = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If b = 0 Then
                                                                                                    If g = h2 Then
                                                                                                        i = w1
                                                                                                        b = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If b = 1 Then
                                                                                                    If Not f2.fAdvantage_loss(i) Then

                                                                                                        c = 0
                                                                                                        If c = 0 Then
                                                                                                            If True Then c = 1
                                                                                                        End If

                                                                                                        If c = 1 Then
                                                                                                            If True Then

                                                                                                                ' First cross-link: f3 must equal j2 or j3 of the
                                                                                                                ' first partner, and j takes the other member. For
                                                                                                                ' example, j2=3, j3=5 and f3=5 give j=3. With f3=8
                                                                                                                ' neither matches, d stays 0 and this v row is
                                                                                                                ' dropped. If j2 = j3 = f3, j is that same value.
                                                                                                                d = 0
                                                                                                                If d = 0 Then
                                                                                                                    If j2 = f3 Then
                                                                                                                        j = j3
                                                                                                                        d = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If d = 0 Then
                                                                                                                    If j3 = f3 Then
                                                                                                                        j = j2
                                                                                                                        d = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If d = 1 Then
                                                                                                                    If Not f2.fAdvantage_loss(j) Then

                                                                                                                        ' Mirror cross-link: f1 from the third-scan row must
                                                                                                                        ' equal w2 or w3 of the second partner, with k
                                                                                                                        ' taking the other member. For example, w2=5, w3=7
                                                                                                                        ' and f1=7 give k=5. Each partner thus leads to a
                                                                                                                        ' 24-table row whose column 0 must sit in the other
                                                                                                                        ' partner's pair.
                                                                                                                        e = 0
                                                                                                                        If e = 0 Then
                                                                                                                            If w2 = f1 Then
                                                                                                                                k = w3
                                                                                                                                e = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If e = 0 Then
                                                                                                                            If w3 = f1 Then
                                                                                                                                k = w2
                                                                                                                                e = 1
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                        If e = 1 Then
                                                                                                                            If Not f2.fAdvantage_loss(k) Then
                                                                                                                                ' Final gate on a1. And binds tighter than Or, so
                                                                                                                                ' this reads fCourseIsResolved_2(a1, n) And ((Igrok
                                                                                                                                ' = "+" And Not fCheck_DangerousCagesAtDagger(a1))
                                                                                                                                ' Or Igrok = "0"), and any other Igrok value fails.
                                                                                                                                ' And and Or do not short-circuit, so all three
                                                                                                                                ' calls run each time. On failure the search moves
                                                                                                                                ' on to the next v row.
                                                                                                                                If f2.fCourseIsResolved_2(a1, n) And _
                                                                                                                                (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(a1) Or Igrok = "0") Then
                                                                                                                                    ' Exit Sub leaves all five loops at once, so the
                                                                                                                                    ' first complete chain in table order is the one
                                                                                                                                    ' kept.
                                                                                                                                    vPozicIgrok = a1
                                                                                                                                    vFlag3 = 1
                                                                                                                                    Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                    End If
                                                                                                                End If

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
                                                End If

                                        End Select
                                    Next q
                                End If

                        End Select
                    Next p
                End If

            Next f

        End If

        ' Same five-level chain search over vPozicProtivnik24 and vPozicProtivnik15, bounded by
        ' their counts. f2.fAdvantage_prize_4Z takes the place of fAdvantage_loss as the rejecting
        ' predicate at every level. A change to the chain rules in one branch has to be made in
        ' the other by hand.
        If n = 1 Then
            '"ИИ: стратегия №4 - варианты с рамкой"

            For f = 0 To vNumPozicProtivnik24 - 1

                ' Row f of the Protivnik 24 table gives a1, the key for both 15-table scans. On
                ' success a1 is stored in vPozicIgrok, exactly as in the other branch.
                q2 = vPozicProtivnik24(f, 1)   'верхняя "Игроку"
                v2 = vPozicProtivnik24(f, 4)
                a2 = vPozicProtivnik24(f, 5)

                q1 = vPozicProtivnik24(f, 2)   'номинал нижней пары "Игроку"
                v1 = vPozicProtivnik24(f, 3)
                a1 = vPozicProtivnik24(f, 0)

                ' Row f is dropped if fAdvantage_prize_4Z flags column 4 or column 5, and both
                ' calls run because Or does not short-circuit.
                If Not (f2.fAdvantage_prize_4Z(v2) Or f2.fAdvantage_prize_4Z(a2)) Then

                    For p = 0 To vNumPozicProtivnik15 - 1

                        ' Rows of the Protivnik 15 table keyed on a1 become the first partner.
                        ' Their columns 1, 2, 6, 7 and 3 are kept as in the n=2 branch.
                        g = vPozicProtivnik15(p, 0)
                        Select Case g
                            Case a1

                                k1 = vPozicProtivnik15(p, 0)
                                j1 = vPozicProtivnik15(p, 1)
                                h1 = vPozicProtivnik15(p, 2)
                                j2 = vPozicProtivnik15(p, 6)
                                j3 = vPozicProtivnik15(p, 7)
                                k2 = vPozicProtivnik15(p, 3)

                                If True Then
                                    ' The inner scan again walks every a1 row, including the
                                    ' current p row, which the pair test below then rejects.
                                    For q = 0 To vNumPozicProtivnik15 - 1
                                        g = vPozicProtivnik15(q, 0)
                                        Select Case g
                                            Case a1
                                                k3 = vPozicProtivnik15(q, 0)
                                                w1 = vPozicProtivnik15(q, 1)
                                                h2 = vPozicProtivnik15(q, 2)
                                                w2 = vPozicProtivnik15(q, 6)
                                                w3 = vPozicProtivnik15(q, 7)
                                                p3 = vPozicProtivnik15(q, 3)

                                                ' Unordered pair test on columns 6 and 7. For
                                                ' example, j2=2, j3=8 against w2=8, w3=2 skips this
                                                ' q, while w3=9 instead lets it through.
                                                If (w2 = j2 And w3 = j3) Or (w2 = j3 And w3 = j2) Then
                                                Else
                                                    ' Column 3 of both partner rows must be equal before
                                                    ' any 24-table row is looked up.
                                                    If p3 = k2 Then
                                                        ' Looks up Protivnik 24 rows keyed on j1 or h1. When
                                                        ' there are none, this pair of partners yields
                                                        ' nothing.
                                                        For w = 0 To vNumPozicProtivnik24 - 1
                                                            g = vPozicProtivnik24(w, 0)

                                                            Select Case g
                                                                Case j1, h1
                                                                    x1 = vPozicProtivnik24(w, 1)   'верхняя за которую - платим
                                                                    x2 = vPozicProtivnik24(w, 4)
                                                                    x3 = vPozicProtivnik24(w, 5)

                                                                    i1 = vPozicProtivnik24(w, 2)   'номинал нижней пары - платим
                                                                    b1 = vPozicProtivnik24(w, 3)
                                                                    f1 = vPozicProtivnik24(w, 0)

                                                                    ' Screens columns 4 and 5 of the reached row with
                                                                    ' fAdvantage_prize_4Z. Column 0 is kept as f1.
                                                                    If Not (f2.fAdvantage_prize_4Z(x2) Or f2.fAdvantage_prize_4Z(x3)) Then

                                                                        ' h becomes the other member of j1/h1, chosen by
                                                                        ' which one this row's column 0 equals, and a is
                                                                        ' always 1 here because the Case already matched one
                                                                        ' of them.
                                                                        a = 0
                                                                        If a = 0 Then
                                                                            If g = j1 Then
                                                                                h = h1
                                                                                a = 1
                                                                            End If
                                                                        End If
                                                                        If a = 0 Then
                                                                            If g = h1 Then
                                                                                h = j1
                                                                                a = 1
                                                                            End If
                                                                        End If

                                                                        If a = 1 Then
                                                                            ' The partner value h must pass fAdvantage_prize_4Z
                                                                            ' too.
                                                                            If Not f2.fAdvantage_prize_4Z(h) Then

                                                                                ' Nested scan for rows keyed on w1 or h2 of the
                                                                                ' second partner. Every such row is tried for each
                                                                                ' row accepted by the scan above.
                                                                                For v = 0 To vNumPozicProtivnik24 - 1

                                                                                    g = vPozicProtivnik24(v, 0)
                                                                                    Select Case g
                                                                                        Case w1, h2
                                                                                            q3 = vPozicProtivnik24(v, 1)   'верхняя за которую - платим
                                                                                            v3 = vPozicProtivnik24(v, 4)
                                                                                            a3 = vPozicProtivnik24(v, 5)

                                                                                            i2 = vPozicProtivnik24(v, 2)   'номинал нижней пары берём по ходу 2-го погона - не платим
                                                                                            b2 = vPozicProtivnik24(v, 3)
                                                                                            f3 = vPozicProtivnik24(v, 0)   'масть нижней пары по ходу 2-го погона

                                                                                            ' Columns 1, 4 and 5 of this row must all pass. f3
                                                                                            ' is its column 0.
                                                                                            If Not (f2.fAdvantage_prize_4Z(q3) Or f2.fAdvantage_prize_4Z(v3) Or f2.fAdvantage_prize_4Z(a3)) Then

                                                                                                ' i is the member of w1/h2 not equal to this row's
                                                                                                ' column 0.
                                                                                                b = 0
                                                                                                If b = 0 Then
                                                                                                    If g = w1 Then
                                                                                                        i = h2
                                                                                                        b = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If b = 0 Then
                                                                                                    If g = h2 Then
                                                                                                        i = w1
                                                                                                        b = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If b = 1 Then
                                                                                                    If Not f2.fAdvantage_prize_4Z(i) Then

                                                                                                        c = 0
                                                                                                        If c = 0 Then
                                                                                                            If True Then c = 1
                                                                                                        End If

                                                                                                        If c = 1 Then
                                                                                                            If True Then

                                                                                                                ' f3 must land on j2 or j3, with j set to the other
                                                                                                                ' member. For example, j2=1, j3=6 and f3=1 give j=6.
                                                                                                                ' A miss leaves d at 0 and moves on to the next v
                                                                                                                ' row.
                                                                                                                d = 0
                                                                                                                If d = 0 Then
                                                                                                                    If j2 = f3 Then
                                                                                                                        j = j3
                                                                                                                        d = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If d = 0 Then
                                                                                                                    If j3 = f3 Then
                                                                                                                        j = j2
                                                                                                                        d = 1
                                                                                                                    End If
                                                                                                                End If

                                                                                                                If d = 1 Then
                                                                                                                    If Not f2.fAdvantage_prize_4Z(j) Then

                                                                                                                        ' f1 must land on w2 or w3, with k set to the other
                                                                                                                        ' member. A miss leaves e at 0 and the chain is
                                                                                                                        ' dropped.
                                                                                                                        e = 0
                                                                                                                        If e = 0 Then
                                                                                                                            If w2 = f1 Then
                                                                                                                                k = w3
                                                                                                                                e = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If e = 0 Then
                                                                                                                            If w3 = f1 Then
                                                                                                                                k = w2
                                                                                                                                e = 1
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                        If e = 1 Then
                                                                                                                            If Not f2.fAdvantage_prize_4Z(k) Then
                                                                                                                                ' Unlike the n=2 gate, fCourseIsResolved_2 is
                                                                                                                                ' required for a1 both with n (here 1) and with 2.
                                                                                                                                ' The Igrok part groups as (Igrok = "+" And Not
                                                                                                                                ' fCheck_DangerousCagesAtDagger(a1)) Or Igrok = "0".
                                                                                                                                If f2.fCourseIsResolved_2(a1, n) And _
                                                                                                                                  f2.fCourseIsResolved_2(a1, 2) And _
                                                                                                                                (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(a1) Or Igrok = "0") Then
                                                                                                                                    ' The result goes to the same vPozicIgrok and vFlag3
                                                                                                                                    ' as in the n=2 branch, so a caller reads the
                                                                                                                                    ' outcome from the same place whichever side was
                                                                                                                                    ' searched.
                                                                                                                                    vPozicIgrok = a1
                                                                                                                                    vFlag3 = 1
                                                                                                                                    Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                    End If
                                                                                                                End If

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
                                                End If

                                        End Select
                                    Next q
                                End If

                        End Select
                    Next p
                End If

            Next f

        End If

    End Sub

End Class
