' Searches linked rows of the position tables in myGlobalData and, when a full chain matches,
' stores one chosen value in myGlobalData.vPozicIgrok and sets vFlag3 to 1. fCombo18 has two
' parallel branches. With n = 2 it reads the vPozicIgrok20/24/15 tables and screens values with
' f2.fAdvantage_loss. With n = 1 it reads the vPozicProtivnik20/24/15 tables and screens with
' f2.fAdvantage_prize_4Z. Each branch nests loops that tie a 20-row to a 24-row, a second 20-row,
' a second 24-row and two 15-rows through shared column values, carrying matches forward in
' procedure-level variables. The first complete chain in row order wins and ends the procedure,
' and the scan also overwrites myGlobalData.vPos1_1 and vPos2_1 as working state even when nothing
' matches.
Partial Public Class myPriv1
    ''' <summary>
    ''' n picks the branch: 2 for the vPozicIgrok tables and 1 for the vPozicProtivnik tables, while
    ''' any other value returns without touching anything. The procedure only ever sets vFlag3 to 1
    ''' and never clears it. When no chain matches, vPozicIgrok and vFlag3 keep whatever values they
    ''' had before the call.
    ''' </summary>
    Private Sub fCombo18(ByVal n As Integer)
        'пересадки 2-1-1 15-20-24 разрыв-4-Z-------------------------------

        Dim p As Integer
        ' These procedure-level variables, together with p, carry matches from outer loops into
        ' inner ones. p and z come from the first 24-row, and q, aa and ah from the second 20-row.
        ' r is derived from q and aa, u comes from the first 15-row, i from column 6 of the second
        ' 24-row, and j from column 8 of the first 15-row. Each one is read only on a path where a
        ' flag set in the same iteration proves it was just assigned, so stale values from earlier
        ' iterations are never used.
        Dim q As Integer
        Dim r As Integer
        Dim u As Integer
        Dim z As Integer
        Dim aa As Integer
        Dim ah As Integer
        Dim i As Integer
        Dim j As Integer

        ' Player-table branch. The n = 1 branch further down repeats this logic on the other table
        ' set.
        If n = 2 Then

            ' Outer scan over vPozicIgrok20. When vNumPozicIgrok20 is 0, the loop body never runs
            ' and nothing changes. Columns 0 and 1 (a5, a6) are screened here and later looked up
            ' as column 0 of a 15-row. Columns 3, 4 and 5 (a9, ai, am) form the set that both the
            ' first 24-row and the second 20-row must share a value with.
            For k = 0 To myGlobalData.vNumPozicIgrok20 - 1
                Dim a5 As Integer = myGlobalData.vPozicIgrok20(k, 0)
                Dim a6 As Integer = myGlobalData.vPozicIgrok20(k, 1)
                Dim a9 As Integer = myGlobalData.vPozicIgrok20(k, 3)
                Dim ai As Integer = myGlobalData.vPozicIgrok20(k, 4)
                Dim am As Integer = myGlobalData.vPozicIgrok20(k, 5)

                ' VB's And does not short-circuit, so fAdvantage_loss runs for both a5 and a6 even
                ' when the first call already returns True. The row is skipped if either call
                ' returns True. The four-argument checks below behave the same way.
                If Not myGlobalData.f2.fAdvantage_loss(a5) And Not myGlobalData.f2.fAdvantage_loss(a6) Then

                    ' For each 24-row, columns 2 and 3 (ao, ap) are tested against the 20-row's
                    ' set. Columns 0, 1, 4 and 5 are only screened here. a1 and a2 are kept for a
                    ' later match against a 15-row.
                    For m1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        Dim a1 As Integer = myGlobalData.vPozicIgrok24(m1, 0)
                        Dim a2 As Integer = myGlobalData.vPozicIgrok24(m1, 1)
                        Dim a7 As Integer = myGlobalData.vPozicIgrok24(m1, 4)
                        Dim ak As Integer = myGlobalData.vPozicIgrok24(m1, 5)
                        Dim ao As Integer = myGlobalData.vPozicIgrok24(m1, 2)
                        Dim ap As Integer = myGlobalData.vPozicIgrok24(m1, 3)

                        Dim n1 As Integer = 0
                        ' ao is tried before ap, so when both are in the set, p takes ao. Example:
                        ' with set (7, 8, 9), ao = 4 and ap = 8, the ao test fails and the ap test
                        ' matches, giving p = 8 and z = 4.
                        If n1 = 0 Then
                            Select Case ao 'p
                                Case Is = a9, Is = ai, Is = am
                                    n1 = 1
                                    p = ao
                                    z = ap
                            End Select
                        End If
                        If n1 = 0 Then
                            Select Case ap 'z
                                Case Is = a9, Is = ai, Is = am
                                    n1 = 1
                                    p = ap
                                    z = ao
                            End Select
                        End If


                        ' If neither end matched, this 24-row is skipped. Otherwise z, the
                        ' unmatched end, must reappear in the second 20-row.
                        If n1 = 1 Then

                            If Not myGlobalData.f2.fAdvantage_loss(a1) And Not myGlobalData.f2.fAdvantage_loss(a2) And Not myGlobalData.f2.fAdvantage_loss(a7) And Not myGlobalData.f2.fAdvantage_loss(ak) Then

                                ' vPos2_1 saves vPos1_1 before the 15-table loops below overwrite
                                ' it. On the first pass it therefore holds vPos1_1's value on
                                ' entry. On later passes it holds column 0 of whichever 15-row was
                                ' visited last. Second 24-rows whose column 0 equals it are
                                ' excluded.
                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                                ' Second scan of the same 20-table, which identifies rows by
                                ' column 0. Every row whose column 0 equals a5 is skipped,
                                ' including the outer row itself.
                                For m11 = 0 To myGlobalData.vNumPozicIgrok20 - 1

                                    Dim a11 As Integer = myGlobalData.vPozicIgrok20(m11, 0)
                                    Dim a12 As Integer = myGlobalData.vPozicIgrok20(m11, 1)
                                    Dim a19 As Integer = myGlobalData.vPozicIgrok20(m11, 3)
                                    Dim ar As Integer = myGlobalData.vPozicIgrok20(m11, 4)
                                    Dim av As Integer = myGlobalData.vPozicIgrok20(m11, 5)

                                    If a11 <> a5 Then


                                        Dim n2 As Integer = 0
                                        ' One of this row's columns 3, 4, 5 must lie in the first
                                        ' row's set. They are tried in the order a19, ar, av. The
                                        ' first hit becomes ah and the other two become q and aa.
                                        ' Example: with set (7, 8, 9) and row (9, 4, 6), a19 = 9
                                        ' matches, so ah = 9, q = 4 and aa = 6.
                                        If n2 = 0 Then
                                            Select Case a19
                                                Case Is = a9, Is = ai, Is = am
                                                    n2 = 1
                                                    q = ar
                                                    aa = av
                                                    ah = a19
                                            End Select
                                        End If
                                        If n2 = 0 Then
                                            Select Case ar
                                                Case Is = a9, Is = ai, Is = am
                                                    n2 = 1
                                                    q = a19
                                                    aa = av
                                                    ah = ar
                                            End Select
                                        End If
                                        If n2 = 0 Then
                                            Select Case av
                                                Case Is = a9, Is = ai, Is = am
                                                    n2 = 1
                                                    q = a19
                                                    aa = ar
                                                    ah = av
                                            End Select
                                        End If

                                        ' With a shared value found, one of q and aa must equal z,
                                        ' and r becomes the remaining one. Continuing the example
                                        ' with z = 4: q = 4 equals z, so r = 6. If both equal z, q
                                        ' is checked first and r = aa, which is then also z.
                                        If n2 = 1 Then

                                            Dim n3 As Integer = 0
                                            If n3 = 0 Then
                                                Select Case q
                                                    Case Is = z
                                                        n3 = 1
                                                        r = aa
                                                End Select
                                            End If
                                            If n3 = 0 Then
                                                Select Case aa
                                                    Case Is = z
                                                        n3 = 1
                                                        r = q
                                                End Select
                                            End If

                                            ' The second 24-table scan supplies several values. a3
                                            ' and a4 (columns 0, 1) select 15-rows. a8 and al
                                            ' (columns 4, 5) must later match column 6 or 7 of a
                                            ' 15-row keyed by a5 or a6. i (column 6) feeds the "+"
                                            ' test.
                                            If n3 = 1 Then

                                                For m2 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                    Dim a3 As Integer = myGlobalData.vPozicIgrok24(m2, 0)
                                                    Dim a4 As Integer = myGlobalData.vPozicIgrok24(m2, 1)
                                                    Dim a8 As Integer = myGlobalData.vPozicIgrok24(m2, 4)
                                                    Dim al As Integer = myGlobalData.vPozicIgrok24(m2, 5)
                                                    Dim aq As Integer = myGlobalData.vPozicIgrok24(m2, 2)
                                                    Dim ay As Integer = myGlobalData.vPozicIgrok24(m2, 3)
                                                    i = myGlobalData.vPozicIgrok24(m2, 6)

                                                    ' Skips the row whose column 0 equals the value
                                                    ' saved in vPos2_1.
                                                    If a3 <> myGlobalData.vPos2_1 Then

                                                        ' This 24-row must hold p in column 2 or 3. That
                                                        ' links it back to the first 24-row through the
                                                        ' value both share with the first 20-row's set.
                                                        Dim n4 As Integer = 0
                                                        If n4 = 0 Then
                                                            Select Case p
                                                                Case Is = aq, Is = ay
                                                                    n4 = 1
                                                            End Select
                                                        End If

                                                        If n4 = 1 Then

                                                            ' Every iteration writes column 0 of the current row
                                                            ' into the shared myGlobalData.vPos1_1 before
                                                            ' testing it. After the loop, vPos1_1 therefore
                                                            ' holds the last visited row's column 0. The row is
                                                            ' used only when that value equals a3 or a4.
                                                            For m7 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(m7, 0)
                                                                Select Case myGlobalData.vPos1_1
                                                                    Case Is = a3, Is = a4
                                                                        Dim ae As Integer = myGlobalData.vPozicIgrok15(m7, 3)
                                                                        Dim aj As Integer = myGlobalData.vPozicIgrok15(m7, 1)
                                                                        Dim aw As Integer = myGlobalData.vPozicIgrok15(m7, 2)
                                                                        Dim bc As Integer = myGlobalData.vPozicIgrok15(m7, 6)
                                                                        Dim bg As Integer = myGlobalData.vPozicIgrok15(m7, 7)
                                                                        Dim bj As Integer = myGlobalData.vPozicIgrok15(m7, 0)
                                                                        j = myGlobalData.vPozicIgrok15(m7, 8)

                                                                        ' nb3 requires column 3 of this 15-row to equal ah,
                                                                        ' the value the second 20-row shared with the first.
                                                                        Dim nb3 As Integer = 0
                                                                        If nb3 = 0 Then
                                                                            Select Case ae
                                                                                Case Is = ah
                                                                                    nb3 = 1
                                                                            End Select
                                                                        End If

                                                                        ' nb2 requires column 1 or column 2 to equal a1 or
                                                                        ' a2 of the first 24-row. The matching value becomes
                                                                        ' u, the result stored on success. Column 1 wins if
                                                                        ' both columns match.
                                                                        Dim nb2 As Integer = 0
                                                                        If nb2 = 0 Then
                                                                            Select Case aj
                                                                                Case Is = a1, Is = a2
                                                                                    nb2 = 1
                                                                                    u = aj
                                                                            End Select
                                                                        End If

                                                                        If nb2 = 0 Then
                                                                            Select Case aw
                                                                                Case Is = a1, Is = a2
                                                                                    nb2 = 1
                                                                                    u = aw
                                                                            End Select
                                                                        End If

                                                                        ' And binds tighter than Or in VB, so this reads:
                                                                        ' Igrok is "0", or Igrok is "+" and either i or j
                                                                        ' equals 1. For any other Igrok value this branch
                                                                        ' can never complete a chain.
                                                                        If nb3 = 1 And nb2 = 1 And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And (i = 1 Or j = 1)) Then
                                                                            '9, если 0
                                                                            If Not myGlobalData.f2.fAdvantage_loss(aj) And Not myGlobalData.f2.fAdvantage_loss(aw) And Not myGlobalData.f2.fAdvantage_loss(bc) And Not myGlobalData.f2.fAdvantage_loss(bg) Then

                                                                                ' Second pass over the 15-table, this time for rows
                                                                                ' keyed by a5 or a6 of the outer 20-row. Each
                                                                                ' visited row again overwrites vPos1_1.
                                                                                For m71 = 0 To myGlobalData.vNumPozicIgrok15 - 1

                                                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(m71, 0)
                                                                                    Select Case myGlobalData.vPos1_1
                                                                                        Case Is = a5, Is = a6
                                                                                            Dim af As Integer = myGlobalData.vPozicIgrok15(m71, 3)
                                                                                            Dim ag As Integer = myGlobalData.vPozicIgrok15(m71, 1)
                                                                                            Dim ax As Integer = myGlobalData.vPozicIgrok15(m71, 2)
                                                                                            Dim bd As Integer = myGlobalData.vPozicIgrok15(m71, 6)
                                                                                            Dim bh As Integer = myGlobalData.vPozicIgrok15(m71, 7)
                                                                                            Dim bk As Integer = myGlobalData.vPozicIgrok15(m71, 0)

                                                                                            ' nb11 requires column 3 to equal r, the third value
                                                                                            ' left over from the second 20-row.
                                                                                            Dim nb11 As Integer = 0
                                                                                            If nb11 = 0 Then
                                                                                                Select Case af
                                                                                                    Case Is = r
                                                                                                        nb11 = 1
                                                                                                End Select
                                                                                            End If

                                                                                            ' nb12 requires column 6 or 7 to equal a8 or al of
                                                                                            ' the second 24-row. Column 6 is checked first, and
                                                                                            ' either match is enough.
                                                                                            Dim nb12 As Integer = 0
                                                                                            If nb12 = 0 Then
                                                                                                Select Case bd
                                                                                                    Case Is = a8, Is = al
                                                                                                        nb12 = 1
                                                                                                End Select
                                                                                            End If

                                                                                            If nb12 = 0 Then
                                                                                                Select Case bh
                                                                                                    Case Is = a8, Is = al
                                                                                                        nb12 = 1
                                                                                                End Select
                                                                                            End If

                                                                                            ' Both links must hold, and all four of columns 1,
                                                                                            ' 2, 6 and 7 must pass the fAdvantage_loss screen,
                                                                                            ' before the chain counts as found.
                                                                                            If nb11 = 1 And nb12 = 1 Then

                                                                                                If Not myGlobalData.f2.fAdvantage_loss(ag) And Not myGlobalData.f2.fAdvantage_loss(ax) And Not myGlobalData.f2.fAdvantage_loss(bd) And Not myGlobalData.f2.fAdvantage_loss(bh) Then

                                                                                                    ' The stored result is u, taken from the first
                                                                                                    ' 15-row, not any value from this row.
                                                                                                    myGlobalData.vPozicIgrok = u

                                                                                                    vFlag3 = 1
                                                                                                    ' Exit Sub leaves every nested loop at once, so only
                                                                                                    ' the first chain in table row order is reported.
                                                                                                    ' vPos1_1 then holds this row's column 0.
                                                                                                    Exit Sub
                                                                                                End If

                                                                                            End If

                                                                                    End Select
                                                                                Next

                                                                            End If
                                                                        End If

                                                                End Select
                                                            Next

                                                        End If

                                                    End If

                                                Next

                                            End If

                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next

        End If

        ' Opponent-table branch, which mirrors the one above step for step. It reads the
        ' vPozicProtivnik tables and counts, screens with f2.fAdvantage_prize_4Z, and tests
        ' myGlobalData.Protivnik in the mode condition. Its result is still written to
        ' myGlobalData.vPozicIgrok.
        If n = 1 Then

            For k = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                Dim a5 As Integer = myGlobalData.vPozicProtivnik20(k, 0)
                Dim a6 As Integer = myGlobalData.vPozicProtivnik20(k, 1)
                Dim a9 As Integer = myGlobalData.vPozicProtivnik20(k, 3)
                Dim ai As Integer = myGlobalData.vPozicProtivnik20(k, 4)
                Dim am As Integer = myGlobalData.vPozicProtivnik20(k, 5)

                ' Both fAdvantage_prize_4Z calls run. The row is dropped if either returns True.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(a5) And Not myGlobalData.f2.fAdvantage_prize_4Z(a6) Then

                    For m1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        Dim a1 As Integer = myGlobalData.vPozicProtivnik24(m1, 0)
                        Dim a2 As Integer = myGlobalData.vPozicProtivnik24(m1, 1)
                        Dim a7 As Integer = myGlobalData.vPozicProtivnik24(m1, 4)
                        Dim ak As Integer = myGlobalData.vPozicProtivnik24(m1, 5)
                        Dim ao As Integer = myGlobalData.vPozicProtivnik24(m1, 2)
                        Dim ap As Integer = myGlobalData.vPozicProtivnik24(m1, 3)

                        Dim n1 As Integer = 0
                        If n1 = 0 Then
                            ' ao is preferred over ap here too. Example: with set (3, 5, 6), ao =
                            ' 6 and ap = 6, the ao test matches first, so p = 6 and z = 6.
                            Select Case ao 'p
                                Case Is = a9, Is = ai, Is = am
                                    n1 = 1
                                    p = ao
                                    z = ap
                            End Select
                        End If
                        If n1 = 0 Then
                            Select Case ap 'z
                                Case Is = a9, Is = ai, Is = am
                                    n1 = 1
                                    p = ap
                                    z = ao
                            End Select
                        End If


                        If n1 = 1 Then

                            ' All four screened columns of the first 24-row must make
                            ' fAdvantage_prize_4Z return False.
                            If Not myGlobalData.f2.fAdvantage_prize_4Z(a1) And Not myGlobalData.f2.fAdvantage_prize_4Z(a2) And Not myGlobalData.f2.fAdvantage_prize_4Z(a7) And Not myGlobalData.f2.fAdvantage_prize_4Z(ak) Then

                                ' As in the other branch, vPos2_1 takes whatever vPos1_1 holds
                                ' now. That may be a column 0 value left behind by an earlier pass
                                ' of the 15-table loops.
                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                                ' Rows whose column 0 equals a5, including the outer row, are
                                ' skipped. a12 is read from column 1 but plays no part in the
                                ' match.
                                For m11 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                                    Dim a11 As Integer = myGlobalData.vPozicProtivnik20(m11, 0)
                                    Dim a12 As Integer = myGlobalData.vPozicProtivnik20(m11, 1)
                                    Dim a19 As Integer = myGlobalData.vPozicProtivnik20(m11, 3)
                                    Dim ar As Integer = myGlobalData.vPozicProtivnik20(m11, 4)
                                    Dim av As Integer = myGlobalData.vPozicProtivnik20(m11, 5)

                                    If a11 <> a5 Then


                                        Dim n2 As Integer = 0
                                        If n2 = 0 Then
                                            ' The same three-step test runs in column order 3, 4,
                                            ' 5. Example: with set (3, 5, 6) and row (2, 5, 8),
                                            ' a19 = 2 fails and ar = 5 matches, so ah = 5, q = 2
                                            ' and aa = 8.
                                            Select Case a19
                                                Case Is = a9, Is = ai, Is = am
                                                    n2 = 1
                                                    q = ar
                                                    aa = av
                                                    ah = a19
                                            End Select
                                        End If
                                        If n2 = 0 Then
                                            Select Case ar
                                                Case Is = a9, Is = ai, Is = am
                                                    n2 = 1
                                                    q = a19
                                                    aa = av
                                                    ah = ar
                                            End Select
                                        End If
                                        If n2 = 0 Then
                                            Select Case av
                                                Case Is = a9, Is = ai, Is = am
                                                    n2 = 1
                                                    q = a19
                                                    aa = ar
                                                    ah = av
                                            End Select
                                        End If

                                        If n2 = 1 Then

                                            ' Continuing that example with z = 8: q = 2 is not z,
                                            ' but aa = 8 is, so r = 2.
                                            Dim n3 As Integer = 0
                                            If n3 = 0 Then
                                                Select Case q
                                                    Case Is = z
                                                        n3 = 1
                                                        r = aa
                                                End Select
                                            End If
                                            If n3 = 0 Then
                                                Select Case aa
                                                    Case Is = z
                                                        n3 = 1
                                                        r = q
                                                End Select
                                            End If

                                            If n3 = 1 Then

                                                ' Second scan of the opponent 24-table. i is
                                                ' refreshed from column 6 for each row, before any
                                                ' filtering.
                                                For m2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                    Dim a3 As Integer = myGlobalData.vPozicProtivnik24(m2, 0)
                                                    Dim a4 As Integer = myGlobalData.vPozicProtivnik24(m2, 1)
                                                    Dim a8 As Integer = myGlobalData.vPozicProtivnik24(m2, 4)
                                                    Dim al As Integer = myGlobalData.vPozicProtivnik24(m2, 5)
                                                    Dim aq As Integer = myGlobalData.vPozicProtivnik24(m2, 2)
                                                    Dim ay As Integer = myGlobalData.vPozicProtivnik24(m2, 3)
                                                    i = myGlobalData.vPozicProtivnik24(m2, 6)

                                                    ' Excludes the row whose column 0 equals the saved
                                                    ' vPos2_1.
                                                    If a3 <> myGlobalData.vPos2_1 Then

                                                        Dim n4 As Integer = 0
                                                        If n4 = 0 Then
                                                            Select Case p
                                                                Case Is = aq, Is = ay
                                                                    n4 = 1
                                                            End Select
                                                        End If

                                                        If n4 = 1 Then

                                                            ' Each visited 15-row rewrites myGlobalData.vPos1_1,
                                                            ' even rows that fail the a3 or a4 key test.
                                                            For m7 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(m7, 0)
                                                                Select Case myGlobalData.vPos1_1
                                                                    Case Is = a3, Is = a4
                                                                        Dim ae As Integer = myGlobalData.vPozicProtivnik15(m7, 3)
                                                                        Dim aj As Integer = myGlobalData.vPozicProtivnik15(m7, 1)
                                                                        Dim aw As Integer = myGlobalData.vPozicProtivnik15(m7, 2)
                                                                        Dim bc As Integer = myGlobalData.vPozicProtivnik15(m7, 6)
                                                                        Dim bg As Integer = myGlobalData.vPozicProtivnik15(m7, 7)
                                                                        Dim bj As Integer = myGlobalData.vPozicProtivnik15(m7, 0)
                                                                        j = myGlobalData.vPozicProtivnik15(m7, 8)

                                                                        ' Column 3 of the 15-row must equal ah.
                                                                        Dim nb3 As Integer = 0
                                                                        If nb3 = 0 Then
                                                                            Select Case ae
                                                                                Case Is = ah
                                                                                    nb3 = 1
                                                                            End Select
                                                                        End If

                                                                        ' Column 1, then column 2, is compared with a1 and
                                                                        ' a2. The first hit is kept in u.
                                                                        Dim nb2 As Integer = 0
                                                                        If nb2 = 0 Then
                                                                            Select Case aj
                                                                                Case Is = a1, Is = a2
                                                                                    nb2 = 1
                                                                                    u = aj
                                                                            End Select
                                                                        End If

                                                                        If nb2 = 0 Then
                                                                            Select Case aw
                                                                                Case Is = a1, Is = a2
                                                                                    nb2 = 1
                                                                                    u = aw
                                                                            End Select
                                                                        End If

                                                                        ' The mode test uses Protivnik instead of Igrok,
                                                                        ' with the same precedence: "0" passes outright, and
                                                                        ' "+" passes only when i or j equals 1.
                                                                        If nb3 = 1 And nb2 = 1 And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And (i = 1 Or j = 1)) Then
                                                                            '9, если 0
                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(aj) And Not myGlobalData.f2.fAdvantage_prize_4Z(aw) And Not myGlobalData.f2.fAdvantage_prize_4Z(bc) And Not myGlobalData.f2.fAdvantage_prize_4Z(bg) Then

                                                                                ' Looks for 15-rows keyed by a5 or a6 of the outer
                                                                                ' opponent 20-row.
                                                                                For m71 = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                                                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(m71, 0)
                                                                                    Select Case myGlobalData.vPos1_1
                                                                                        Case Is = a5, Is = a6
                                                                                            Dim af As Integer = myGlobalData.vPozicProtivnik15(m71, 3)
                                                                                            Dim ag As Integer = myGlobalData.vPozicProtivnik15(m71, 1)
                                                                                            Dim ax As Integer = myGlobalData.vPozicProtivnik15(m71, 2)
                                                                                            Dim bd As Integer = myGlobalData.vPozicProtivnik15(m71, 6)
                                                                                            Dim bh As Integer = myGlobalData.vPozicProtivnik15(m71, 7)
                                                                                            Dim bk As Integer = myGlobalData.vPozicProtivnik15(m71, 0)

                                                                                            ' Column 3 must equal r.
                                                                                            Dim nb11 As Integer = 0
                                                                                            If nb11 = 0 Then
                                                                                                Select Case af
                                                                                                    Case Is = r
                                                                                                        nb11 = 1
                                                                                                End Select
                                                                                            End If

                                                                                            ' Either column 6 or column 7 must equal a8 or al.
                                                                                            Dim nb12 As Integer = 0
                                                                                            If nb12 = 0 Then
                                                                                                Select Case bd
                                                                                                    Case Is = a8, Is = al
                                                                                                        nb12 = 1
                                                                                                End Select
                                                                                            End If

                                                                                            If nb12 = 0 Then
                                                                                                Select Case bh
                                                                                                    Case Is = a8, Is = al
                                                                                                        nb12 = 1
                                                                                                End Select
                                                                                            End If


                                                                                            ' The chain completes only if both links hold and
                                                                                            ' all four of columns 1, 2, 6 and 7 make
                                                                                            ' fAdvantage_prize_4Z return False.
                                                                                            If nb11 = 1 And nb12 = 1 Then

                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(ag) And Not myGlobalData.f2.fAdvantage_prize_4Z(ax) And Not myGlobalData.f2.fAdvantage_prize_4Z(bd) And Not myGlobalData.f2.fAdvantage_prize_4Z(bh) Then

                                                                                                    ' Unlike the table reads, the result goes to
                                                                                                    ' vPozicIgrok, the same field the n = 2 branch
                                                                                                    ' writes.
                                                                                                    myGlobalData.vPozicIgrok = u

                                                                                                    vFlag3 = 1
                                                                                                    ' Returns on the first complete chain. If no chain
                                                                                                    ' is found, the loops run to the end and the
                                                                                                    ' procedure falls through without setting vFlag3.
                                                                                                    Exit Sub
                                                                                                End If

                                                                                            End If

                                                                                    End Select
                                                                                Next

                                                                            End If
                                                                        End If

                                                                End Select
                                                            Next

                                                        End If

                                                    End If

                                                Next

                                            End If

                                        End If

                                    End If

                                Next

                            End If

                        End If

                    Next

                End If

            Next

        End If


    End Sub
End Class
