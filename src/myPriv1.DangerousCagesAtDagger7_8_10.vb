' Holds three private scans of myPriv1 that join position tables stored as 2D Integer arrays with
' row counts, linking rows whose column 0 equals a value taken from another table, and pass the
' values that survive to fIf23_50. Each method runs up to two mirrored passes: one when Igrok is
' "0", calling fIf23_50 with 1, and one when Protivnik is "0", calling it with 2, with the Igrok
' and Protivnik tables swapped. Values read from an Igrok table are screened with
' f2.fAdvantage_loss, and values read from a Protivnik table with f2.fAdvantage_prize_4Z. The
' methods write no fields themselves and read the tables and counts as they stand when called.
Partial Public Class myPriv1

    ''' <summary>
    ''' Walks a four-level chain. An Igrok20 key p1 leads to the Protivnik15 rows keyed p1, each
    ''' giving a pair (p2, d22). The pair leads to the Igrok20 rows keyed by either end of it. Those
    ''' rows lead to the Protivnik15 rows keyed by that Igrok20 key, whose own pair (p22, d222) is
    ''' sent to fIf23_50. Each level is a full linear scan, so work grows with the square of
    ''' vNumPozicIgrok20 times the square of vNumPozicProtivnik15 in each pass.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger10()
        Dim i, j, t, j2 As Integer
        Dim a, v, u As Integer
        ' Both passes share these locals. The second pass assigns every one it reads before using
        ' it, and v is reset to 0 on each match, so no value carries over from the first pass.
        Dim p1, y1, d11, z11, i13 As Integer
        Dim x2, p2, d22, w2, j23, q2 As Integer
        Dim x1, q1, j12, o14, t13 As Integer
        Dim x22, p22, d222, w22, j232, q22 As Integer
        '-------------------------------------
        '111111111111111111111111111111111111
        If Igrok = "0" Then
            ' Bounds come from the count field, not the array size, so rows past vNumPozicIgrok20
            ' - 1 are ignored and a count of 0 or less skips the whole pass.
            For i = 0 To vNumPozicIgrok20 - 1
                ' Column 0 is the key matched against column 0 of vPozicProtivnik15 below.
                p1 = vPozicIgrok20(i, 0)
                y1 = vPozicIgrok20(i, 1)
                d11 = vPozicIgrok20(i, 3)
                z11 = vPozicIgrok20(i, 4)
                i13 = vPozicIgrok20(i, 5)
                If True Then
                    ' Every Protivnik15 row whose key equals p1 is processed, not just the first,
                    ' so several rows with the same key each start their own nested search.
                    For j = 0 To vNumPozicProtivnik15 - 1
                        a = vPozicProtivnik15(j, 0)
                        ' A Select Case with one Case acts as an equality filter. The Select
                        ' expression is evaluated once, so the nested loops that overwrite a
                        ' inside the Case do not change which case was taken.
                        Select Case a
                            Case p1
                                x2 = vPozicProtivnik15(j, 0)
                                ' Columns 1 and 2 form the pair followed further, columns 6 and 7
                                ' are screened just below, and column 3 is kept as q2 for the
                                ' comparison at the deepest level.
                                p2 = vPozicProtivnik15(j, 1)
                                d22 = vPozicProtivnik15(j, 2)
                                w2 = vPozicProtivnik15(j, 6)
                                j23 = vPozicProtivnik15(j, 7)
                                q2 = vPozicProtivnik15(j, 3)
                                ' VB's And does not short-circuit, so both f2 calls run even when
                                ' the first already decides the result.
                                If (Not f2.fAdvantage_prize_4Z(w2)) And (Not f2.fAdvantage_prize_4Z(j23)) And True Then
                                    For t = 0 To vNumPozicIgrok20 - 1
                                        a = vPozicIgrok20(t, 0)
                                        Select Case a
                                            ' A row matches when its key equals either end of the
                                            ' pair. If p2 equals d22, the row still matches only
                                            ' once.
                                            Case p2, d22
                                                x1 = vPozicIgrok20(t, 0)
                                                q1 = vPozicIgrok20(t, 1)
                                                j12 = vPozicIgrok20(t, 3)
                                                o14 = vPozicIgrok20(t, 4)
                                                t13 = vPozicIgrok20(t, 5)
                                                ' u becomes the end of the pair opposite the one
                                                ' that matched. Example: p2 = 12, d22 = 30 and this
                                                ' row's key is 30, so the first test fails and the
                                                ' second sets u = 12. When p2 = d22 the first test
                                                ' wins with u = d22, and v keeps the second test
                                                ' from overriding it.
                                                v = 0
                                                If v = 0 Then
                                                    ' These tests must stay ahead of the j2 loop, which
                                                    ' reuses a for keys from vPozicProtivnik15.
                                                    If (a = p2) Then
                                                        u = d22
                                                        v = 1
                                                    End If
                                                End If
                                                If v = 0 Then
                                                    If (a = d22) Then
                                                        u = p2
                                                        v = 1
                                                    End If
                                                End If
                                                If v = 1 Then
                                                    ' The partner end is screened here, not the end that
                                                    ' matched.
                                                    If (Not f2.fAdvantage_prize_4Z(u)) Then
                                                        ' Second scan of vPozicProtivnik15, now keyed by x1,
                                                        ' which equals the Igrok20 key that matched p2 or
                                                        ' d22.
                                                        For j2 = 0 To vNumPozicProtivnik15 - 1
                                                            a = vPozicProtivnik15(j2, 0)
                                                            Select Case a
                                                                Case x1
                                                                    x22 = vPozicProtivnik15(j2, 0)
                                                                    p22 = vPozicProtivnik15(j2, 1)
                                                                    d222 = vPozicProtivnik15(j2, 2)
                                                                    w22 = vPozicProtivnik15(j2, 6)
                                                                    j232 = vPozicProtivnik15(j2, 7)
                                                                    q22 = vPozicProtivnik15(j2, 3)
                                                                    ' Rows whose column 3 equals q2 from the first
                                                                    ' Protivnik15 match are skipped. Example: q2 = 5 and
                                                                    ' q22 = 5 sends nothing, while q22 = 6 goes on if
                                                                    ' w22 and j232 pass the screen.
                                                                    If (q22 <> q2) And (Not f2.fAdvantage_prize_4Z(w22)) And (Not f2.fAdvantage_prize_4Z(j232)) Then
                                                                        ' Each end is sent only if the opposite end passes
                                                                        ' the screen. The two Ifs are independent, so one
                                                                        ' row can send both ends, one end, or none.
                                                                        If (Not f2.fAdvantage_prize_4Z(d222)) Then
                                                                            Call fIf23_50(p22, 1)
                                                                        End If
                                                                        If (Not f2.fAdvantage_prize_4Z(p22)) Then
                                                                            Call fIf23_50(d222, 1)
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next j2
                                                    End If
                                                End If
                                        End Select
                                    Next t
                                End If
                        End Select
                    Next j
                End If
            Next i
        End If
        '222222222222222222222222222222222222
        If Protivnik = "0" Then
            ' Mirror of the pass above: Protivnik20 and Igrok15 take the place of Igrok20 and
            ' Protivnik15, f2.fAdvantage_loss is the screen, and 2 is the second argument to
            ' fIf23_50.
            For i = 0 To vNumPozicProtivnik20 - 1
                p1 = vPozicProtivnik20(i, 0)
                y1 = vPozicProtivnik20(i, 1)
                d11 = vPozicProtivnik20(i, 3)
                z11 = vPozicProtivnik20(i, 4)
                i13 = vPozicProtivnik20(i, 5)
                If True Then
                    For j = 0 To vNumPozicIgrok15 - 1
                        a = vPozicIgrok15(j, 0)
                        Select Case a
                            Case p1
                                x2 = vPozicIgrok15(j, 0)
                                p2 = vPozicIgrok15(j, 1)
                                d22 = vPozicIgrok15(j, 2)
                                w2 = vPozicIgrok15(j, 6)
                                j23 = vPozicIgrok15(j, 7)
                                q2 = vPozicIgrok15(j, 3)
                                ' Columns 6 and 7 of the Igrok15 row are screened here with the
                                ' Igrok-side predicate.
                                If (Not f2.fAdvantage_loss(w2)) And (Not f2.fAdvantage_loss(j23)) And True Then
                                    For t = 0 To vNumPozicProtivnik20 - 1
                                        a = vPozicProtivnik20(t, 0)
                                        Select Case a
                                            Case p2, d22
                                                x1 = vPozicProtivnik20(t, 0)
                                                q1 = vPozicProtivnik20(t, 1)
                                                j12 = vPozicProtivnik20(t, 3)
                                                o14 = vPozicProtivnik20(t, 4)
                                                t13 = vPozicProtivnik20(t, 5)
                                                ' Same partner selection as before: u is the end of
                                                ' (p2, d22) that did not match this Protivnik20
                                                ' row's key, and it is computed before the j2 loop
                                                ' reuses a.
                                                v = 0
                                                If v = 0 Then
                                                    If (a = p2) Then
                                                        u = d22
                                                        v = 1
                                                    End If
                                                End If
                                                If v = 0 Then
                                                    If (a = d22) Then
                                                        u = p2
                                                        v = 1
                                                    End If
                                                End If
                                                If v = 1 Then
                                                    If (Not f2.fAdvantage_loss(u)) Then
                                                        For j2 = 0 To vNumPozicIgrok15 - 1
                                                            a = vPozicIgrok15(j2, 0)
                                                            Select Case a
                                                                Case x1
                                                                    x22 = vPozicIgrok15(j2, 0)
                                                                    p22 = vPozicIgrok15(j2, 1)
                                                                    d222 = vPozicIgrok15(j2, 2)
                                                                    w22 = vPozicIgrok15(j2, 6)
                                                                    j232 = vPozicIgrok15(j2, 7)
                                                                    q22 = vPozicIgrok15(j2, 3)
                                                                    ' Again skips rows whose column 3 equals that of the
                                                                    ' first Igrok15 match.
                                                                    If (q22 <> q2) And (Not f2.fAdvantage_loss(w22)) And (Not f2.fAdvantage_loss(j232)) Then
                                                                        If (Not f2.fAdvantage_loss(d222)) Then
                                                                            ' Same send rule as in the first pass, with 2
                                                                            ' instead of 1.
                                                                            Call fIf23_50(p22, 2)
                                                                        End If
                                                                        If (Not f2.fAdvantage_loss(p22)) Then
                                                                            Call fIf23_50(d222, 2)
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next j2
                                                    End If
                                                End If
                                        End Select
                                    Next t
                                End If
                        End Select
                    Next j
                End If
            Next i
        End If
        '---------------------
    End Sub 'fDangerousCagesAtDagger10

    ''' <summary>
    ''' Joins three tables per pass. An Igrok20 row gives key p1 and a second key y1 from column 1.
    ''' The Igrok15 rows keyed p1 give the pair (p2, d22). The Protivnik59 rows keyed y1 give column
    ''' 2 as py1. When py1 equals one end of the pair and the other end passes the screen, column 1
    ''' of that Protivnik59 row goes to fIf23_50. The Protivnik pass mirrors this with the sides
    ''' swapped and 2 as the second argument.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger8()
        Dim i, j, t As Integer
        Dim a As Integer
        Dim p1, y1, d11, z11, i13 As Integer
        Dim x2, p2, d22, w2, j23, q2 As Integer
        Dim x1, q1, py1 As Integer
        '-------------------------------------
        '1111111111111111111111111111111111111
        If Igrok = "0" Then
            For i = 0 To vNumPozicIgrok20 - 1
                p1 = vPozicIgrok20(i, 0)
                ' Column 1 is the second join key, matched against column 0 of vPozicProtivnik59.
                y1 = vPozicIgrok20(i, 1)
                d11 = vPozicIgrok20(i, 3)
                z11 = vPozicIgrok20(i, 4)
                i13 = vPozicIgrok20(i, 5)
                If True Then
                    ' Every Igrok15 row keyed p1 is visited, and each one that passes the screen
                    ' triggers its own Protivnik59 scan.
                    For j = 0 To vNumPozicIgrok15 - 1
                        a = vPozicIgrok15(j, 0)
                        Select Case a
                            Case p1
                                x2 = vPozicIgrok15(j, 0)
                                p2 = vPozicIgrok15(j, 1)
                                d22 = vPozicIgrok15(j, 2)
                                w2 = vPozicIgrok15(j, 6)
                                j23 = vPozicIgrok15(j, 7)
                                q2 = vPozicIgrok15(j, 3)
                                ' Columns 6 and 7 of the Igrok15 row must both pass before the
                                ' Protivnik59 scan runs.
                                If (Not f2.fAdvantage_loss(w2)) And (Not f2.fAdvantage_loss(j23)) Then
                                    ' Protivnik59 rows are not screened. Only their column 2 is
                                    ' compared with the pair.
                                    For t = 0 To vNumPozicProtivnik59 - 1
                                        a = vPozicProtivnik59(t, 0)
                                        Select Case a
                                            Case y1
                                                x1 = vPozicProtivnik59(t, 0)
                                                q1 = vPozicProtivnik59(t, 1)
                                                py1 = vPozicProtivnik59(t, 2)
                                                ' Example: p2 = 14, d22 = 22, py1 = 14. The first
                                                ' test matches, and q1 is sent if d22 passes the
                                                ' screen. The second test then fails because 22 <>
                                                ' 14.
                                                If (p2 = py1) Then
                                                    If (Not f2.fAdvantage_loss(d22)) Then
                                                        Call fIf23_50(q1, 1)
                                                    End If
                                                End If
                                                ' This is not an ElseIf. When p2 = d22 = py1, both
                                                ' tests pass with the same argument to the screen
                                                ' and q1 is sent twice.
                                                If (d22 = py1) Then
                                                    If (Not f2.fAdvantage_loss(p2)) Then
                                                        Call fIf23_50(q1, 1)
                                                    End If
                                                End If
                                        End Select
                                    Next t
                                End If
                        End Select
                    Next j
                End If
            Next i
        End If
        ' Mirror pass: Protivnik20 and Protivnik15 drive it, Igrok59 supplies py1, the screen is
        ' f2.fAdvantage_prize_4Z, and the second argument to fIf23_50 is 2.
        If (Protivnik = "0") Then
            For i = 0 To vNumPozicProtivnik20 - 1

                p1 = vPozicProtivnik20(i, 0)
                y1 = vPozicProtivnik20(i, 1)
                d11 = vPozicProtivnik20(i, 3)
                z11 = vPozicProtivnik20(i, 4)
                i13 = vPozicProtivnik20(i, 5)
                If True Then
                    For j = 0 To vNumPozicProtivnik15 - 1

                        a = vPozicProtivnik15(j, 0)
                        Select Case a
                            Case p1
                                x2 = vPozicProtivnik15(j, 0)
                                p2 = vPozicProtivnik15(j, 1)
                                d22 = vPozicProtivnik15(j, 2)
                                w2 = vPozicProtivnik15(j, 6)
                                j23 = vPozicProtivnik15(j, 7)
                                q2 = vPozicProtivnik15(j, 3)
                                If (Not f2.fAdvantage_prize_4Z(w2)) And (Not f2.fAdvantage_prize_4Z(j23)) Then
                                    ' Igrok59 rows keyed y1, the column 1 value of the Protivnik20
                                    ' row.
                                    For t = 0 To vNumPozicIgrok59 - 1
                                        a = vPozicIgrok59(t, 0)
                                        Select Case a
                                            Case y1
                                                x1 = vPozicIgrok59(t, 0)
                                                q1 = vPozicIgrok59(t, 1)
                                                py1 = vPozicIgrok59(t, 2)

                                                If (p2 = py1) Then
                                                    If (Not f2.fAdvantage_prize_4Z(d22)) Then
                                                        Call fIf23_50(q1, 2)
                                                    End If
                                                End If
                                                ' As in the Igrok pass, both tests can succeed for
                                                ' one row when p2 equals d22.
                                                If (d22 = py1) Then
                                                    If (Not f2.fAdvantage_prize_4Z(p2)) Then
                                                        Call fIf23_50(q1, 2)
                                                    End If
                                                End If
                                        End Select
                                    Next t
                                End If
                        End Select
                    Next j
                End If
            Next i
        End If
    End Sub 'fDangerousCagesAtDagger8

    ''' <summary>
    ''' Starts from the key pairs (p0, p1) in vPozicProtivnik58. p0 must be a key of vPozicIgrok20
    ''' and p1 a key of vPozicIgrok15. One end of the resulting (p2, d22) pair must be a key of
    ''' vPozicIgrok24 whose columns 1, 4 and 5 pass the screen, and the other end must pass it too.
    ''' Each such chain sends p0 to fIf23_50. It then sends column 1 of Igrok20 rows keyed p0 whose
    ''' fPosRoundPos result is the opposite of the first row's and whose columns 3 to 5 match under
    ''' the rule below.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger7()
        Dim s, t, j2, j1, j20 As Integer
        Dim a, v, u As Integer
        Dim p0, p1 As Integer
        Dim x1, q1, j12, o14, t13 As Integer
        Dim x2, p2, d22, w2, j23, q2 As Integer
        Dim p11, z11, i12, y11, o13, x11 As Integer
        Dim x10, y10, a10, b10, c10 As Integer
        '------------------------------
        '1111111111111111111111111111111111111
        '------------------------------------
        If Igrok = "0" Then
            ' The outer loop runs over the Protivnik58 table even in the Igrok pass. Its column 0
            ' and column 1 are the keys for the next two joins.
            For s = 0 To vNumPozicProtivnik58 - 1
                p0 = vPozicProtivnik58(s, 0)
                p1 = vPozicProtivnik58(s, 1)
                If True Then
                    For t = 0 To vNumPozicIgrok20 - 1

                        a = vPozicIgrok20(t, 0)
                        Select Case a

                            Case p0
                                ' Columns 3, 4 and 5 of this row are kept as the triple (j12, o14,
                                ' t13) that other rows keyed p0 are compared against.
                                x1 = vPozicIgrok20(t, 0)
                                q1 = vPozicIgrok20(t, 1)
                                j12 = vPozicIgrok20(t, 3)
                                o14 = vPozicIgrok20(t, 4)
                                t13 = vPozicIgrok20(t, 5)
                                ' Column 1 of the Igrok20 row must pass the screen before any
                                ' deeper search.
                                If (Not f2.fAdvantage_loss(q1)) Then
                                    For j2 = 0 To vNumPozicIgrok15 - 1
                                        a = vPozicIgrok15(j2, 0)
                                        Select Case a
                                            Case p1
                                                x2 = vPozicIgrok15(j2, 0)
                                                p2 = vPozicIgrok15(j2, 1)
                                                d22 = vPozicIgrok15(j2, 2)
                                                w2 = vPozicIgrok15(j2, 6)
                                                j23 = vPozicIgrok15(j2, 7)
                                                q2 = vPozicIgrok15(j2, 3)

                                                If (Not f2.fAdvantage_loss(w2)) And (Not f2.fAdvantage_loss(j23)) Then
                                                    ' Igrok24 rows keyed by either end of the pair. A
                                                    ' row whose key equals both ends, when p2 = d22, is
                                                    ' matched once.
                                                    For j1 = 0 To vNumPozicIgrok24 - 1
                                                        a = vPozicIgrok24(j1, 0)
                                                        Select Case a
                                                            Case p2, d22
                                                                p11 = vPozicIgrok24(j1, 1)
                                                                z11 = vPozicIgrok24(j1, 4)
                                                                i12 = vPozicIgrok24(j1, 5)
                                                                y11 = vPozicIgrok24(j1, 2)
                                                                o13 = vPozicIgrok24(j1, 3)
                                                                x11 = vPozicIgrok24(j1, 0)
                                                                ' All three of columns 1, 4 and 5 of the Igrok24 row
                                                                ' must pass.
                                                                If (Not f2.fAdvantage_loss(p11)) And (Not f2.fAdvantage_loss(z11)) And (Not f2.fAdvantage_loss(i12)) Then


                                                                    ' Same partner selection as in
                                                                    ' fDangerousCagesAtDagger10. It reads a before the
                                                                    ' j20 loops below reuse it.
                                                                    v = 0

                                                                    If v = 0 Then

                                                                        If ((a = p2)) Then
                                                                            u = d22
                                                                            v = 1


                                                                        End If

                                                                    End If
                                                                    If v = 0 Then
                                                                        If ((a = d22)) Then
                                                                            u = p2
                                                                            v = 1


                                                                        End If
                                                                    End If
                                                                    If v = 1 Then

                                                                        If (Not f2.fAdvantage_loss(u)) Then

                                                                            ' Sent once per qualifying Igrok24 match, so the
                                                                            ' same p0 can reach fIf23_50 several times for one
                                                                            ' Protivnik58 row.
                                                                            Call fIf23_50(p0, 1)
                                                                            ' The two following Ifs test opposite results of
                                                                            ' fPosRoundPos(x1, q1). On True the scan looks for
                                                                            ' p0 rows giving False, and on False it looks for p0
                                                                            ' rows giving True.
                                                                            If (f2.fPosRoundPos(x1, q1)) Then
                                                                                ' Rescans vPozicIgrok20 for every row keyed p0, the
                                                                                ' row at index t included.
                                                                                For j20 = 0 To vNumPozicIgrok20 - 1
                                                                                    a = vPozicIgrok20(j20, 0)
                                                                                    Select Case a
                                                                                        Case p0
                                                                                            x10 = vPozicIgrok20(j20, 0)
                                                                                            y10 = vPozicIgrok20(j20, 1)
                                                                                            a10 = vPozicIgrok20(j20, 3)
                                                                                            b10 = vPozicIgrok20(j20, 4)
                                                                                            c10 = vPozicIgrok20(j20, 5)
                                                                                            ' (a10, b10, c10) must equal (j12, o14, t13) as is
                                                                                            ' or with one pair swapped: b with c, a with c, or a
                                                                                            ' with b. The two rotations are not accepted.
                                                                                            ' Example: j12 = 4, o14 = 7, t13 = 9. Then (9, 7, 4)
                                                                                            ' matches by the a/c swap, while (7, 9, 4) matches
                                                                                            ' none.
                                                                                            If (Not f2.fPosRoundPos(x10, y10)) And (((a10 = j12) And (b10 = o14) And (c10 = t13)) Or ((a10 = j12) And (c10 = o14) And (b10 = t13)) Or ((c10 = j12) And (b10 = o14) And (a10 = t13)) Or ((a10 = o14) And (b10 = j12) And (c10 = t13))) Then
                                                                                                ' Column 1 of the sibling row is sent, not its key.
                                                                                                Call fIf23_50(y10, 1)

                                                                                            End If
                                                                                    End Select
                                                                                Next j20


                                                                            End If
                                                                            ' Calls fPosRoundPos again with the same arguments.
                                                                            ' This branch handles the False result.
                                                                            If Not f2.fPosRoundPos(x1, q1) Then
                                                                                For j20 = 0 To vNumPozicIgrok20 - 1
                                                                                    a = vPozicIgrok20(j20, 0)
                                                                                    Select Case a
                                                                                        Case p0
                                                                                            x10 = vPozicIgrok20(j20, 0)
                                                                                            y10 = vPozicIgrok20(j20, 1)
                                                                                            a10 = vPozicIgrok20(j20, 3)
                                                                                            b10 = vPozicIgrok20(j20, 4)
                                                                                            c10 = vPozicIgrok20(j20, 5)
                                                                                            ' Same triple rule as above, but the sibling row
                                                                                            ' must now give True from fPosRoundPos.
                                                                                            If (f2.fPosRoundPos(x10, y10)) And (((a10 = j12) And (b10 = o14) And (c10 = t13)) Or ((a10 = j12) And (c10 = o14) And (b10 = t13)) Or ((c10 = j12) And (b10 = o14) And (a10 = t13)) Or ((a10 = o14) And (b10 = j12) And (c10 = t13))) Then
                                                                                                Call fIf23_50(y10, 1)
                                                                                            End If
                                                                                    End Select
                                                                                Next j20
                                                                            End If

                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select

                                                    Next j1

                                                End If
                                        End Select
                                    Next j2
                                End If
                        End Select
                    Next t
                End If
            Next s
        End If

        ' Mirror pass driven by vPozicIgrok58, using the Protivnik20, Protivnik15 and Protivnik24
        ' tables, the f2.fAdvantage_prize_4Z screen, and 2 as the second argument to fIf23_50.
        If Protivnik = "0" Then

            For s = 0 To vNumPozicIgrok58 - 1
                p0 = vPozicIgrok58(s, 0)
                p1 = vPozicIgrok58(s, 1)
                If True Then

                    For t = 0 To vNumPozicProtivnik20 - 1

                        a = vPozicProtivnik20(t, 0)
                        Select Case a

                            Case p0
                                x1 = vPozicProtivnik20(t, 0)
                                q1 = vPozicProtivnik20(t, 1)
                                j12 = vPozicProtivnik20(t, 3)
                                o14 = vPozicProtivnik20(t, 4)
                                t13 = vPozicProtivnik20(t, 5)
                                ' Column 1 of the Protivnik20 row is screened, as in the Igrok
                                ' pass.
                                If (Not f2.fAdvantage_prize_4Z(q1)) Then
                                    For j2 = 0 To vNumPozicProtivnik15 - 1

                                        a = vPozicProtivnik15(j2, 0)
                                        Select Case a
                                            Case p1
                                                x2 = vPozicProtivnik15(j2, 0)
                                                p2 = vPozicProtivnik15(j2, 1)
                                                d22 = vPozicProtivnik15(j2, 2)
                                                w2 = vPozicProtivnik15(j2, 6)
                                                j23 = vPozicProtivnik15(j2, 7)
                                                q2 = vPozicProtivnik15(j2, 3)
                                                If (Not f2.fAdvantage_prize_4Z(w2)) And (Not f2.fAdvantage_prize_4Z(j23)) Then
                                                    For j1 = 0 To vNumPozicProtivnik24 - 1

                                                        a = vPozicProtivnik24(j1, 0)
                                                        Select Case a
                                                            Case p2, d22
                                                                p11 = vPozicProtivnik24(j1, 1)
                                                                z11 = vPozicProtivnik24(j1, 4)
                                                                i12 = vPozicProtivnik24(j1, 5)
                                                                y11 = vPozicProtivnik24(j1, 2)
                                                                o13 = vPozicProtivnik24(j1, 3)
                                                                x11 = vPozicProtivnik24(j1, 0)
                                                                ' Columns 1, 4 and 5 of the Protivnik24 row must all
                                                                ' pass.
                                                                If (Not f2.fAdvantage_prize_4Z(p11)) And (Not f2.fAdvantage_prize_4Z(z11)) And (Not f2.fAdvantage_prize_4Z(i12)) Then
                                                                    v = 0
                                                                    If v = 0 Then
                                                                        If ((a = p2)) Then
                                                                            u = d22
                                                                            v = 1
                                                                        End If
                                                                    End If

                                                                    If v = 0 Then
                                                                        If ((a = d22)) Then
                                                                            u = p2
                                                                            v = 1
                                                                        End If
                                                                    End If
                                                                    If v = 1 Then
                                                                        If (Not f2.fAdvantage_prize_4Z(u)) Then
                                                                            ' As in the Igrok pass, p0 is sent once per
                                                                            ' qualifying Protivnik24 match.
                                                                            Call fIf23_50(p0, 2)
                                                                            ' Same split on fPosRoundPos(x1, q1) and the same
                                                                            ' triple rule as in the Igrok pass, applied to
                                                                            ' vPozicProtivnik20 rows keyed p0.
                                                                            If (f2.fPosRoundPos(x1, q1)) Then
                                                                                For j20 = 0 To vNumPozicProtivnik20 - 1

                                                                                    a = vPozicProtivnik20(j20, 0)
                                                                                    Select Case a
                                                                                        Case p0
                                                                                            x10 = vPozicProtivnik20(j20, 0)
                                                                                            y10 = vPozicProtivnik20(j20, 1)
                                                                                            a10 = vPozicProtivnik20(j20, 3)
                                                                                            b10 = vPozicProtivnik20(j20, 4)
                                                                                            c10 = vPozicProtivnik20(j20, 5)
                                                                                            If (Not f2.fPosRoundPos(x10, y10)) And (((a10 = j12) And (b10 = o14) And (c10 = t13)) Or ((a10 = j12) And (c10 = o14) And (b10 = t13)) Or ((c10 = j12) And (b10 = o14) And (a10 = t13)) Or ((a10 = o14) And (b10 = j12) And (c10 = t13))) Then
                                                                                                Call fIf23_50(y10, 2)

                                                                                            End If
                                                                                    End Select

                                                                                Next j20

                                                                            End If
                                                                            If Not f2.fPosRoundPos(x1, q1) Then
                                                                                For j20 = 0 To vNumPozicProtivnik20 - 1
                                                                                    a = vPozicProtivnik20(j20, 0)
                                                                                    Select Case a
                                                                                        Case p0
                                                                                            x10 = vPozicProtivnik20(j20, 0)
                                                                                            y10 = vPozicProtivnik20(j20, 1)
                                                                                            a10 = vPozicProtivnik20(j20, 3)
                                                                                            b10 = vPozicProtivnik20(j20, 4)
                                                                                            c10 = vPozicProtivnik20(j20, 5)
                                                                                            ' Sibling rows must give True here, the opposite of
                                                                                            ' the False result for (x1, q1) in this branch.
                                                                                            If (f2.fPosRoundPos(x10, y10)) And (((a10 = j12) And (b10 = o14) And (c10 = t13)) Or ((a10 = j12) And (c10 = o14) And (b10 = t13)) Or ((c10 = j12) And (b10 = o14) And (a10 = t13)) Or ((a10 = o14) And (b10 = j12) And (c10 = t13))) Then
                                                                                                Call fIf23_50(y10, 2)
                                                                                            End If
                                                                                    End Select
                                                                                Next j20
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next j1

                                                End If
                                        End Select
                                    Next j2
                                End If
                        End Select
                    Next t
                End If
            Next s
        End If


    End Sub 'fDangerousCagesAtDagger7

End Class
