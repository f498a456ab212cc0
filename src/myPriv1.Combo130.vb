' Searches tables held on the class for a chain of linked rows. When the first chain passes every
' check, it stores one cell in vPozicIgrok, sets vFlag3 to 1 and returns. Both routines follow the
' same path: a row of a 20 table supplies a key, and rows of the 15 table extend the chain when
' their column 0 matches that key or the previous row's column 1 or 2. A 24 table, preceded in the
' second routine by a 27 table, closes the chain. At each fork the branch not followed is kept as
' a sibling, and it must fail the f2 predicate, together with several other columns, for the
' search to go on. When no chain qualifies, vFlag3 and vPozicIgrok are left as they were, so
' callers must clear them beforehand if they read them afterwards.
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' n selects the side: 2 scans the vPozicIgrok tables and rejects values with fAdvantage_loss,
    ''' 1 scans the vPozicProtivnik tables and rejects values with fAdvantage_prize_4Z. Any other n
    ''' falls through both If blocks and returns without changing state. On either side the chosen
    ''' cell is written to vPozicIgrok.
    ''' </summary>
    Private Sub fCombo130(ByVal n As Integer)

        ' a holds the key of the row being matched, e holds the sibling of the second link, and g
        ' and f flag whether a sibling was picked at the second and third links.
        Dim i, j, k, g, a, e, f, g1 As Integer
        Dim p1, p2, p3, p4, p5 As Integer
        Dim p6, p7, p8, p9, p10 As Integer
        Dim p11, p12, p13, p14, p15 As Integer
        Dim p16, p17, p18, p19, p20 As Integer
        Dim p21, p22, p23, p24, p25 As Integer
        Dim p26, p27 As Integer


        ' Player-side search; only the vPozicIgrok tables and fAdvantage_loss are used here.
        If n = 2 Then

            ' Rows run from 0 to vNumPozicIgrok20 - 1, so a count of zero skips the whole search,
            ' and rows beyond the count are never read.
            For i = 0 To vNumPozicIgrok20 - 1
                p1 = vPozicIgrok20(i, 0)
                ' p4 is tested only once, at the next If, and later reused as the sibling of the
                ' third link. The reuse does not affect later rows, because p4 is reloaded from
                ' column 1 at the start of each outer iteration.
                p4 = vPozicIgrok20(i, 1)
                p7 = vPozicIgrok20(i, 3)
                p10 = vPozicIgrok20(i, 4)
                p13 = vPozicIgrok20(i, 5)
                ' A row whose column 1 value fails fAdvantage_loss ends this branch before any
                ' inner table is scanned.
                If Not f2.fAdvantage_loss(p4) Then
                    For j = 0 To vNumPozicIgrok15 - 1
                        a = vPozicIgrok15(j, 0)
                        ' A Select Case with a single Case acts as an equality filter: only 15
                        ' rows whose column 0 equals p1 start the second link, and every such row
                        ' is tried in turn.
                        Select Case a
                            Case p1
                                p2 = vPozicIgrok15(j, 0)
                                p5 = vPozicIgrok15(j, 1)
                                p8 = vPozicIgrok15(j, 2)
                                p11 = vPozicIgrok15(j, 6)
                                p14 = vPozicIgrok15(j, 7)
                                ' Column 3 of the first link is kept in p19 so that the next link
                                ' can be rejected if it carries the same column 3 value.
                                p19 = vPozicIgrok15(j, 3)
                                ' VB And does not short-circuit, so fAdvantage_loss is called for
                                ' both p11 and p14 even when the first call already decides the
                                ' result.
                                If Not f2.fAdvantage_loss(p11) And Not f2.fAdvantage_loss(p14) Then
                                    For k = 0 To vNumPozicIgrok15 - 1
                                        a = vPozicIgrok15(k, 0)
                                        Select Case a
                                            ' The second link is any 15 row keyed on either branch
                                            ' of the first link, p5 or p8. A row whose key equals
                                            ' both is still visited only once per k.
                                            Case p5, p8
                                                p3 = vPozicIgrok15(k, 0)
                                                p6 = vPozicIgrok15(k, 1)
                                                p9 = vPozicIgrok15(k, 2)
                                                p12 = vPozicIgrok15(k, 6)
                                                p15 = vPozicIgrok15(k, 7)
                                                p20 = vPozicIgrok15(k, 3)
                                                ' Besides both of its columns 6 and 7 passing, the
                                                ' second link must differ from the first in column 3
                                                ' (p20 versus p19).
                                                If p20 <> p19 And Not f2.fAdvantage_loss(p12) And Not f2.fAdvantage_loss(p15) Then

                                                    ' The two guarded Select blocks set e to whichever
                                                    ' of p5 and p8 was not followed. For example, with
                                                    ' p5 = 11 and p8 = 14 and a = 14, the first block
                                                    ' does not match, the second sets e = 11. If p5 =
                                                    ' p8, the first block wins and e gets the same
                                                    ' value.
                                                    g = 0
                                                    If g = 0 Then
                                                        Select Case a
                                                            Case p5
                                                                e = p8
                                                                g = 1
                                                        End Select
                                                    End If

                                                    ' Runs only when the first block did not match, so e
                                                    ' is never overwritten once chosen.
                                                    If g = 0 Then
                                                        Select Case a
                                                            Case p8
                                                                e = p5
                                                                g = 1
                                                        End Select
                                                    End If

                                                    ' g = 1 always holds here, because a matched p5 or
                                                    ' p8 in the Case above. The unfollowed sibling must
                                                    ' also pass fAdvantage_loss before the closing table
                                                    ' is scanned.
                                                    If g = 1 Then
                                                        If Not f2.fAdvantage_loss(e) Then
                                                            ' The closing link comes from vPozicIgrok24, keyed
                                                            ' on either branch (p6, p9) of the second link. Its
                                                            ' column 0, held in p21, becomes the result.
                                                            For g1 = 0 To vNumPozicIgrok24 - 1
                                                                a = vPozicIgrok24(g1, 0)
                                                                Select Case a
                                                                    Case p6, p9
                                                                        p22 = vPozicIgrok24(g1, 1)
                                                                        p25 = vPozicIgrok24(g1, 4)
                                                                        p27 = vPozicIgrok24(g1, 5)
                                                                        p16 = vPozicIgrok24(g1, 2)
                                                                        p17 = vPozicIgrok24(g1, 3)
                                                                        p21 = vPozicIgrok24(g1, 0)
                                                                        ' Columns 2 and 3 of the closing row must both
                                                                        ' differ from p20, the second link's column 3, and
                                                                        ' columns 1, 4 and 5 must all pass fAdvantage_loss.
                                                                        If p16 <> p20 And p17 <> p20 And Not f2.fAdvantage_loss(p22) And Not f2.fAdvantage_loss(p25) And Not f2.fAdvantage_loss(p27) Then

                                                                            ' Same sibling choice as for e, now for p6 and p9:
                                                                            ' p4 receives the branch the closing row was not
                                                                            ' keyed on, with p6 taking priority when both are
                                                                            ' equal.
                                                                            f = 0
                                                                            If f = 0 Then
                                                                                Select Case a
                                                                                    Case p6
                                                                                        p4 = p9
                                                                                        f = 1
                                                                                End Select
                                                                            End If

                                                                            If f = 0 Then
                                                                                Select Case a
                                                                                    Case p9
                                                                                        p4 = p6
                                                                                        f = 1
                                                                                End Select
                                                                            End If

                                                                            If f = 1 Then
                                                                                ' The third sibling is the last value that has to
                                                                                ' pass fAdvantage_loss before the move check.
                                                                                If Not f2.fAdvantage_loss(p4) Then

                                                                                    Dim b4 As Boolean
                                                                                    ' And binds tighter than Or, so the bracket reads
                                                                                    ' (Igrok = "+" And Not dangerous) Or Igrok = "0":
                                                                                    ' under "+" the cell must pass
                                                                                    ' fCheck_DangerousCagesAtDagger, under "0" that test
                                                                                    ' is ignored, and any other Igrok value fails. Every
                                                                                    ' call is made regardless, because And and Or
                                                                                    ' evaluate both sides.
                                                                                    b4 = f2.fCourseIsResolved_2(p21, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(p21) Or Igrok = "0")
                                                                                    If b4 Then
                                                                                        ' The first qualifying chain in table row order
                                                                                        ' wins. Exit Sub leaves all loops at once, so later
                                                                                        ' rows cannot replace the result.
                                                                                        vPozicIgrok = p21
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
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

        ' Opponent-side search, mirroring the n = 2 block. It differs only in reading the
        ' vPozicProtivnik tables, testing with fAdvantage_prize_4Z, and applying a stricter final
        ' check.
        If n = 1 Then

            ' Rows run from 0 to vNumPozicProtivnik20 - 1; the same columns as on the player side
            ' are read from each row.
            For i = 0 To vNumPozicProtivnik20 - 1
                p1 = vPozicProtivnik20(i, 0)
                p4 = vPozicProtivnik20(i, 1)
                p7 = vPozicProtivnik20(i, 3)
                p10 = vPozicProtivnik20(i, 4)
                p13 = vPozicProtivnik20(i, 5)
                ' Column 1 of the starting row must pass fAdvantage_prize_4Z before
                ' vPozicProtivnik15 is scanned.
                If Not f2.fAdvantage_prize_4Z(p4) Then
                    For j = 0 To vNumPozicProtivnik15 - 1
                        a = vPozicProtivnik15(j, 0)
                        Select Case a
                            Case p1
                                p2 = vPozicProtivnik15(j, 0)
                                p5 = vPozicProtivnik15(j, 1)
                                p8 = vPozicProtivnik15(j, 2)
                                p11 = vPozicProtivnik15(j, 6)
                                p14 = vPozicProtivnik15(j, 7)
                                ' p19 keeps the first link's column 3 value for the inequality
                                ' test on the second link.
                                p19 = vPozicProtivnik15(j, 3)
                                If Not f2.fAdvantage_prize_4Z(p11) And Not f2.fAdvantage_prize_4Z(p14) Then
                                    For k = 0 To vNumPozicProtivnik15 - 1
                                        a = vPozicProtivnik15(k, 0)
                                        Select Case a
                                            ' As on the player side, the second link is keyed on
                                            ' either branch of the first link.
                                            Case p5, p8
                                                p3 = vPozicProtivnik15(k, 0)
                                                p6 = vPozicProtivnik15(k, 1)
                                                p9 = vPozicProtivnik15(k, 2)
                                                p12 = vPozicProtivnik15(k, 6)
                                                p15 = vPozicProtivnik15(k, 7)
                                                p20 = vPozicProtivnik15(k, 3)
                                                ' The second link must carry a column 3 value
                                                ' different from the first link's and pass
                                                ' fAdvantage_prize_4Z on columns 6 and 7.
                                                If p20 <> p19 And Not f2.fAdvantage_prize_4Z(p12) And Not f2.fAdvantage_prize_4Z(p15) Then

                                                    ' e becomes the branch of the first link not
                                                    ' followed, with p5 checked first, exactly as at the
                                                    ' player side.
                                                    g = 0
                                                    If g = 0 Then
                                                        Select Case a
                                                            Case p5
                                                                e = p8
                                                                g = 1
                                                        End Select
                                                    End If

                                                    If g = 0 Then
                                                        Select Case a
                                                            Case p8
                                                                e = p5
                                                                g = 1
                                                        End Select
                                                    End If

                                                    If g = 1 Then
                                                        ' The unfollowed branch of the first link is also
                                                        ' held to fAdvantage_prize_4Z.
                                                        If Not f2.fAdvantage_prize_4Z(e) Then
                                                            ' The closing link is taken from vPozicProtivnik24,
                                                            ' using the same column layout as vPozicIgrok24.
                                                            For g1 = 0 To vNumPozicProtivnik24 - 1
                                                                a = vPozicProtivnik24(g1, 0)
                                                                Select Case a
                                                                    Case p6, p9
                                                                        p22 = vPozicProtivnik24(g1, 1)
                                                                        p25 = vPozicProtivnik24(g1, 4)
                                                                        p27 = vPozicProtivnik24(g1, 5)
                                                                        p16 = vPozicProtivnik24(g1, 2)
                                                                        p17 = vPozicProtivnik24(g1, 3)
                                                                        p21 = vPozicProtivnik24(g1, 0)
                                                                        ' Columns 2 and 3 must differ from p20, and columns
                                                                        ' 1, 4 and 5 must pass fAdvantage_prize_4Z.
                                                                        If p16 <> p20 And p17 <> p20 And Not f2.fAdvantage_prize_4Z(p22) And Not f2.fAdvantage_prize_4Z(p25) And Not f2.fAdvantage_prize_4Z(p27) Then

                                                                            ' p4 is reused for the sibling of the closing key;
                                                                            ' its outer value was already tested at the start of
                                                                            ' this row.
                                                                            f = 0
                                                                            If f = 0 Then
                                                                                Select Case a
                                                                                    Case p6
                                                                                        p4 = p9
                                                                                        f = 1
                                                                                End Select
                                                                            End If

                                                                            If f = 0 Then
                                                                                Select Case a
                                                                                    Case p9
                                                                                        p4 = p6
                                                                                        f = 1
                                                                                End Select
                                                                            End If

                                                                            If f = 1 Then
                                                                                If Not f2.fAdvantage_prize_4Z(p4) Then
                                                                                    ' fCourseIsResolved_2 is called twice for p21, with
                                                                                    ' n (1 here) and with 2, and both must succeed. The
                                                                                    ' Igrok test is the same as on the player side.
                                                                                    If f2.fCourseIsResolved_2(p21, n) And f2.fCourseIsResolved_2(p21, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(p21) Or Igrok = "0") Then
                                                                                        ' The opponent-side result is stored in vPozicIgrok
                                                                                        ' as well, so callers distinguish the two cases only
                                                                                        ' by the n they passed.
                                                                                        vPozicIgrok = p21
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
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
    ''' Runs the same kind of chain search on the opponent tables only, but with four links: 20,
    ''' then 15, 15, 27 and 24. The result is the chain's starting cell p2, not the closing row's
    ''' key. fPosRoundPos on the starting pair and a row in vPozicProtivnik30 are extra entry
    ''' conditions.
    ''' </summary>
    Private Sub fProtection_14Z_12_Plus_12_22_Plus_22_13Z_Plus_13Z_13()

        Dim i, j As Integer
        Dim k, a, b, c, e As Integer
        Dim d, g, h As Integer
        Dim g1, g2, g3 As Integer
        Dim p1, p2, p3, p4, p5 As Integer
        Dim p6, p7, p8, p9, p10 As Integer
        Dim p11, p12, p13, p14, p15 As Integer
        Dim p16, p17, p18, p19, p20 As Integer
        Dim p21, p22, p23, p24, p25 As Integer
        Dim p26, p27, p28 As Integer

        ' Each row of vPozicProtivnik20 is a candidate start; column 0 is the key and column 1 is
        ' tested.
        For i = 0 To vNumPozicProtivnik20 - 1
            p1 = vPozicProtivnik20(i, 0)
            p4 = vPozicProtivnik20(i, 1)
            p7 = vPozicProtivnik20(i, 3)
            p10 = vPozicProtivnik20(i, 4)
            p13 = vPozicProtivnik20(i, 5)
            ' The start must pass fPosRoundPos for the pair (p1, p4), and p4 must also pass
            ' fAdvantage_prize_4Z.
            If f2.fPosRoundPos(p1, p4) And Not f2.fAdvantage_prize_4Z(p4) Then
                ' vPozicProtivnik30 is only checked for a row whose column 0 equals p1. Each
                ' matching row reruns the same inner search with identical inputs, so extra
                ' matches add time without changing the outcome.
                For j = 0 To vNumPozicProtivnik30 - 1
                    a = vPozicProtivnik30(j, 0)
                    If a = p1 Then
                        For k = 0 To vNumPozicProtivnik15 - 1
                            a = vPozicProtivnik15(k, 0)
                            If a = p1 Then

                                ' Since this row matched on column 0, p2 equals p1. p2 is the
                                ' value finally returned in vPozicIgrok.
                                p2 = vPozicProtivnik15(k, 0)
                                p5 = vPozicProtivnik15(k, 1)
                                p8 = vPozicProtivnik15(k, 2)
                                p11 = vPozicProtivnik15(k, 6)
                                p14 = vPozicProtivnik15(k, 7)
                                p19 = vPozicProtivnik15(k, 3)
                                If Not f2.fAdvantage_prize_4Z(p11) And Not f2.fAdvantage_prize_4Z(p14) Then
                                    ' The second link is a 15 row keyed on p5 or p8; g1 is its row
                                    ' index.
                                    For g1 = 0 To vNumPozicProtivnik15 - 1
                                        a = vPozicProtivnik15(g1, 0)
                                        Select Case a
                                            Case p5, p8
                                                p3 = vPozicProtivnik15(g1, 0)
                                                p6 = vPozicProtivnik15(g1, 1)
                                                p9 = vPozicProtivnik15(g1, 2)
                                                p12 = vPozicProtivnik15(g1, 6)
                                                p15 = vPozicProtivnik15(g1, 7)
                                                p20 = vPozicProtivnik15(g1, 3)
                                                ' The second link must differ from the first in
                                                ' column 3 and pass fAdvantage_prize_4Z on columns 6
                                                ' and 7.
                                                If p20 <> p19 And Not f2.fAdvantage_prize_4Z(p12) And Not f2.fAdvantage_prize_4Z(p15) Then

                                                    ' b flags the sibling choice: e receives whichever
                                                    ' of p5 and p8 the second link was not keyed on,
                                                    ' with p5 checked first.
                                                    b = 0
                                                    If b = 0 Then
                                                        Select Case a
                                                            Case p5
                                                                e = p8
                                                                b = 1
                                                        End Select
                                                    End If

                                                    If b = 0 Then
                                                        Select Case a
                                                            Case p8
                                                                e = p5
                                                                b = 1
                                                        End Select
                                                    End If

                                                    If b = 1 Then
                                                        ' The unfollowed branch of the first link must pass
                                                        ' fAdvantage_prize_4Z before the third link is
                                                        ' searched.
                                                        If Not f2.fAdvantage_prize_4Z(e) Then
                                                            ' The third link comes from vPozicProtivnik27, keyed
                                                            ' on p6 or p9. Column 0 (p22) is that key; columns 1
                                                            ' and 2 (p25, p27) are its branches; columns 3 and 4
                                                            ' (p16, p18) are compared later.
                                                            For g2 = 0 To vNumPozicProtivnik27 - 1
                                                                a = vPozicProtivnik27(g2, 0)
                                                                Select Case a
                                                                    Case p6, p9
                                                                        p22 = vPozicProtivnik27(g2, 0)
                                                                        p25 = vPozicProtivnik27(g2, 1)
                                                                        p27 = vPozicProtivnik27(g2, 2)
                                                                        p16 = vPozicProtivnik27(g2, 3)
                                                                        p18 = vPozicProtivnik27(g2, 4)

                                                                        ' Both compared columns of the third link must
                                                                        ' differ from the column 3 values of the first two
                                                                        ' links. For example, p19 = 5 and p20 = 8 reject a
                                                                        ' 27 row with p16 = 8.
                                                                        If p16 <> p19 And p18 <> p19 And p16 <> p20 And p18 <> p20 Then

                                                                            ' h receives whichever of p6 and p9 the 27 row was
                                                                            ' not keyed on, with p6 checked first when both are
                                                                            ' equal.
                                                                            c = 0
                                                                            If c = 0 Then
                                                                                Select Case a
                                                                                    Case p6
                                                                                        h = p9
                                                                                        c = 1
                                                                                End Select
                                                                            End If

                                                                            If c = 0 Then
                                                                                Select Case a
                                                                                    Case p9
                                                                                        h = p6
                                                                                        c = 1
                                                                                End Select
                                                                            End If

                                                                            If c = 1 Then
                                                                                ' The unfollowed branch of the second link is held
                                                                                ' to fAdvantage_prize_4Z before the closing table is
                                                                                ' scanned.
                                                                                If Not f2.fAdvantage_prize_4Z(h) Then
                                                                                    ' The closing link is a vPozicProtivnik24 row keyed
                                                                                    ' on either branch of the 27 row, p25 or p27.
                                                                                    For g3 = 0 To vNumPozicProtivnik24 - 1
                                                                                        a = vPozicProtivnik24(g3, 0)
                                                                                        Select Case a
                                                                                            Case p25, p27
                                                                                                p24 = vPozicProtivnik24(g3, 1)
                                                                                                p26 = vPozicProtivnik24(g3, 4)
                                                                                                p28 = vPozicProtivnik24(g3, 5)
                                                                                                p17 = vPozicProtivnik24(g3, 2)
                                                                                                p21 = vPozicProtivnik24(g3, 3)
                                                                                                p23 = vPozicProtivnik24(g3, 0)
                                                                                                ' The empty Then branch skips a closing row whose
                                                                                                ' columns 2 and 3 form the same unordered pair as
                                                                                                ' the 27 row's p16 and p18. For example, p16 = 3 and
                                                                                                ' p18 = 9 skip rows with (3, 9) or (9, 3), but not
                                                                                                ' (3, 4).
                                                                                                If (p17 = p16 And p21 = p18) Or (p17 = p18 And p21 = p16) Then
                                                                                                Else
                                                                                                    ' Otherwise, the closing row's columns 2 and 3 must
                                                                                                    ' both differ from p20, and columns 1, 4 and 5 must
                                                                                                    ' pass fAdvantage_prize_4Z.
                                                                                                    If p17 <> p20 And p21 <> p20 And Not f2.fAdvantage_prize_4Z(p24) And Not f2.fAdvantage_prize_4Z(p26) And Not f2.fAdvantage_prize_4Z(p28) Then
                                                                                                        ' d and g repeat the sibling pattern: g receives the
                                                                                                        ' branch of the 27 row that the closing row was not
                                                                                                        ' keyed on.
                                                                                                        d = 0
                                                                                                        If d = 0 Then
                                                                                                            Select Case a
                                                                                                                Case p25
                                                                                                                    g = p27
                                                                                                                    d = 1
                                                                                                            End Select
                                                                                                        End If

                                                                                                        If d = 0 Then
                                                                                                            Select Case a
                                                                                                                Case p27
                                                                                                                    g = p25
                                                                                                                    d = 1
                                                                                                            End Select
                                                                                                        End If

                                                                                                        If d = 1 Then
                                                                                                            If Not f2.fAdvantage_prize_4Z(g) Then
                                                                                                                ' Only the starting cell is checked with
                                                                                                                ' fCourseIsResolved_2, using 2. The first chain that
                                                                                                                ' passes this check ends the search, and later rows
                                                                                                                ' are not examined.
                                                                                                                If f2.fCourseIsResolved_2(p2, 2) Then
                                                                                                                    vPozicIgrok = p2
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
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
                                                End If

                                        End Select
                                    Next

                                End If
                            End If
                        Next
                    End If

                Next
            End If
        Next


    End Sub


End Class
