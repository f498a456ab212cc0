' Searches position tables held in myGlobalData for a chain of linked rows and, when one chain
' passes every check, stores the chosen position in myGlobalData.vPozicIgrok and sets vFlag3 to 1.
' Both methods take n: 2 walks the vPozicIgrok tables and rejects values for which fAdvantage_loss
' is True, while 1 walks the vPozicProtivnik tables with fAdvantage_prize_4Z and also requires
' fCourseIsResolved_2 with 2. At each level of nesting, a row of the next table is followed only
' when its column 0 equals a value read from the row above. fCombo134 goes through the 20, 15, 27,
' 15 and 24 tables, and fCombo133 goes through the 20, 31, 24 and 24 tables. The first passing
' chain in row order wins because Exit Sub leaves all loops at once, and any other n, or a search
' with no passing chain, leaves both outputs untouched.
Partial Public Class myPriv1

#Region "Combo107-132,134-256"

    ''' <summary>
    ''' Finds a chain of five rows. It starts with a 20 row, then a 15 row with the same key, then a
    ''' 27 row keyed by that 15 row's column 1 or 2. Next comes a second 15 row keyed by the 27
    ''' row's column 1 or 2, and last a 24 row keyed by the second 15 row's column 1 or 2. The key
    ''' of that last 24 row is the answer. At each hop the column that was not matched is tested on
    ''' its own.
    ''' </summary>
    Private Sub fCombo134(ByVal n As Integer)   '??? строил 15 от 20 согласно заданию, сваливал туда  27 согласно заданию с фиксацией одной точки, затем в обеих 15-ках отрабатывал четырьмя 24-ми согласно заданию, 
        ' All locals are declared once and shared by both n branches. pz is overwritten by every
        ' inner loop, so it holds the current level's key only between that level's Select Case
        ' and the start of its inner loop.
        Dim j20, jj15, jj27, kk15, jj24, pz As Integer
        Dim pzz20, ii15, ii27_0, ii27_1, ii24_3 As Integer
        Dim i20, i15, i27_0, i24_3, i24_2, x As Integer
        Dim pzz27, m15, m27, m24_3, m24_2 As Integer
        Dim pzz15, s15, s27, s24_3, s24_2, sx As Integer
        Dim pzz24, t24_1, t24_2, t24_3, t24_4, t24_5 As Integer
        Dim z1, z2, z3 As Integer
        ' n = 2 reads only the vPozicIgrok tables, and each flag test in this branch uses
        ' fAdvantage_loss.
        If n = 2 Then
            ' Rows are visited from 0 upward, so earlier rows win when several chains would pass;
            ' a count of 0 means the body never runs and nothing is written.
            For j20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 0 is the key that the 15 table is matched against, and column 1 feeds the
                ' row filter below.
                pzz20 = myGlobalData.vPozicIgrok20(j20, 0)
                ii15 = myGlobalData.vPozicIgrok20(j20, 1)
                ii27_0 = myGlobalData.vPozicIgrok20(j20, 3)
                ii27_1 = myGlobalData.vPozicIgrok20(j20, 4)
                ii24_3 = myGlobalData.vPozicIgrok20(j20, 5)
                ' The row goes on only if fPosRoundPos accepts its key together with ii15 and ii15
                ' is not flagged; VB's And evaluates both calls even when the first is False.
                If myGlobalData.f2.fPosRoundPos(pzz20, ii15) And Not myGlobalData.f2.fAdvantage_loss(ii15) Then
                    ' Full scan of the 15 table. Every row whose column 0 equals pzz20 is tried in
                    ' turn, not just the first one.
                    For jj15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        pz = myGlobalData.vPozicIgrok15(jj15, 0)
                        Select Case pz
                            Case pzz20
                                i20 = myGlobalData.vPozicIgrok15(jj15, 0)
                                i15 = myGlobalData.vPozicIgrok15(jj15, 1)
                                i27_0 = myGlobalData.vPozicIgrok15(jj15, 2)
                                i24_3 = myGlobalData.vPozicIgrok15(jj15, 6)
                                i24_2 = myGlobalData.vPozicIgrok15(jj15, 7)
                                ' Column 3 of this first 15 row is kept as x. Later levels reject
                                ' any 27 row or second 15 row that repeats it.
                                x = myGlobalData.vPozicIgrok15(jj15, 3)

                                ' Both 24 columns (6 and 7) of the first 15 row must be unflagged
                                ' before the 27 table is searched at all.
                                If Not myGlobalData.f2.fAdvantage_loss(i24_3) And Not myGlobalData.f2.fAdvantage_loss(i24_2) Then
                                    ' Scans the 27 table for rows keyed by either column 1 (i15)
                                    ' or column 2 (i27_0) of the first 15 row.
                                    For jj27 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                        pz = myGlobalData.vPozicIgrok27(jj27, 0)
                                        Select Case pz
                                            ' If i15 and i27_0 hold the same value, a 27 row with
                                            ' that key still enters this Case only once.
                                            Case i15, i27_0

                                                pzz27 = myGlobalData.vPozicIgrok27(jj27, 0)
                                                m15 = myGlobalData.vPozicIgrok27(jj27, 1)
                                                m27 = myGlobalData.vPozicIgrok27(jj27, 2)
                                                m24_3 = myGlobalData.vPozicIgrok27(jj27, 3)
                                                m24_2 = myGlobalData.vPozicIgrok27(jj27, 4)
                                                ' Both 24 columns of the 27 row must differ from x.
                                                ' The trailing And 1 leaves the outcome unchanged: a
                                                ' True result converts to -1, and -1 And 1 is 1,
                                                ' which is nonzero. A False result gives 0 And 1,
                                                ' which is 0.
                                                If (Not m24_3 = x) And (Not m24_2 = x) And 1 Then

                                                    ' z1 becomes the member of the pair (i15, i27_0)
                                                    ' that this 27 row did not match. With i15 = 7 and
                                                    ' i27_0 = 12, a row keyed 12 gives z1 = 7, and a row
                                                    ' keyed 7 gives z1 = 12. The pz = i15 test runs
                                                    ' first, so equal columns give z1 = i27_0.
                                                    Dim j As Integer = 0
                                                    If j = 0 Then
                                                        If pz = i15 Then
                                                            z1 = i27_0
                                                            j = 1
                                                        End If
                                                    End If
                                                    If j = 0 Then
                                                        If pz = i27_0 Then
                                                            z1 = i15
                                                            j = 1
                                                        End If
                                                    End If
                                                    ' Inside this Case, pz always equals i15 or i27_0,
                                                    ' so j is always 1 here. The flag stops the second
                                                    ' test from overwriting z1 once the first test has
                                                    ' set it.
                                                    If j = 1 Then
                                                        ' Only the unmatched side of the pair goes through
                                                        ' fAdvantage_loss here; the matched side is followed
                                                        ' into the 27 table instead.
                                                        If Not myGlobalData.f2.fAdvantage_loss(z1) Then
                                                            ' Second pass over the same 15 table, now for rows
                                                            ' keyed by the 27 row's column 1 (m15) or column 2
                                                            ' (m27). It can reach the same row as the first pass
                                                            ' if the keys repeat.
                                                            For kk15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                pz = myGlobalData.vPozicIgrok15(kk15, 0)
                                                                Select Case pz
                                                                    Case m15, m27

                                                                        pzz15 = myGlobalData.vPozicIgrok15(kk15, 0)
                                                                        s15 = myGlobalData.vPozicIgrok15(kk15, 1)
                                                                        s27 = myGlobalData.vPozicIgrok15(kk15, 2)
                                                                        s24_3 = myGlobalData.vPozicIgrok15(kk15, 6)
                                                                        s24_2 = myGlobalData.vPozicIgrok15(kk15, 7)
                                                                        sx = myGlobalData.vPozicIgrok15(kk15, 3)
                                                                        ' The second 15 row's column 3 (sx) must differ from
                                                                        ' x and from both 24 columns of the 27 row, and its
                                                                        ' own columns 6 and 7 must be unflagged. Not binds
                                                                        ' looser than =, so Not sx = x means sx <> x.
                                                                        If Not sx = x And Not sx = m24_3 And Not sx = m24_2 And Not myGlobalData.f2.fAdvantage_loss(s24_3) And Not myGlobalData.f2.fAdvantage_loss(s24_2) Then
                                                                            ' Same pick-the-other step as for z1: z2 is m27 when
                                                                            ' this row matched m15, otherwise m15.
                                                                            Dim j0 As Integer = 0
                                                                            If j0 = 0 Then
                                                                                If pz = m15 Then
                                                                                    z2 = m27
                                                                                    j0 = 1
                                                                                End If
                                                                            End If
                                                                            If j0 = 0 Then
                                                                                If pz = m27 Then
                                                                                    z2 = m15
                                                                                    j0 = 1
                                                                                End If
                                                                            End If

                                                                            If j0 = 1 Then
                                                                                ' z2 must be unflagged before any 24 row is looked
                                                                                ' at, so a flagged leftover here stops this branch
                                                                                ' of the chain.
                                                                                If Not myGlobalData.f2.fAdvantage_loss(z2) Then
                                                                                    ' Scans the 24 table for rows keyed by column 1
                                                                                    ' (s15) or column 2 (s27) of the second 15 row.
                                                                                    ' Column 0 of a matching row is the candidate
                                                                                    ' answer.
                                                                                    For jj24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                        pz = myGlobalData.vPozicIgrok24(jj24, 0)
                                                                                        Select Case pz
                                                                                            Case s15, s27

                                                                                                t24_1 = myGlobalData.vPozicIgrok24(jj24, 1)
                                                                                                t24_4 = myGlobalData.vPozicIgrok24(jj24, 4)
                                                                                                t24_5 = myGlobalData.vPozicIgrok24(jj24, 5)
                                                                                                t24_2 = myGlobalData.vPozicIgrok24(jj24, 2)
                                                                                                t24_3 = myGlobalData.vPozicIgrok24(jj24, 3)
                                                                                                pzz24 = myGlobalData.vPozicIgrok24(jj24, 0)
                                                                                                ' And binds tighter than Or, so a 24 row is skipped
                                                                                                ' through the empty Then when its columns 2 and 3
                                                                                                ' equal the 27 row's pair in either order. With
                                                                                                ' m24_3 = 4 and m24_2 = 9, rows holding 4, 9 or 9, 4
                                                                                                ' are skipped, while a row holding 4, 8 goes on.
                                                                                                If t24_2 = m24_3 And t24_3 = m24_2 Or t24_2 = m24_2 And t24_3 = m24_3 Then

                                                                                                Else
                                                                                                    ' Neither column 2 nor column 3 may equal sx, and
                                                                                                    ' columns 1, 4 and 5 must all be unflagged. All five
                                                                                                    ' tests run every time because And does not
                                                                                                    ' short-circuit.
                                                                                                    If Not t24_2 = sx And Not t24_3 = sx And Not myGlobalData.f2.fAdvantage_loss(t24_1) And Not myGlobalData.f2.fAdvantage_loss(t24_4) And Not myGlobalData.f2.fAdvantage_loss(t24_5) Then
                                                                                                        ' z3 is the side of (s15, s27) that this 24 row did
                                                                                                        ' not match, chosen the same way as z1 and z2.
                                                                                                        Dim j1 As Integer = 0
                                                                                                        If j1 = 0 Then
                                                                                                            If pz = s15 Then
                                                                                                                z3 = s27
                                                                                                                j1 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If j1 = 0 Then
                                                                                                            If pz = s27 Then
                                                                                                                z3 = s15
                                                                                                                j1 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If j1 = 1 Then
                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(z3) Then
                                                                                                                ' Final gate: fCourseIsResolved_2 must accept the
                                                                                                                ' candidate for this n, and Igrok decides the extra
                                                                                                                ' test. With "+", fCheck_DangerousCagesAtDagger must
                                                                                                                ' be False. With "0", its result does not count,
                                                                                                                ' although it is still called. With any other value,
                                                                                                                ' nothing is ever accepted.
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(pzz24, n) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(pzz24)) Or myGlobalData.Igrok = "0") Then
                                                                                                                    ' The stored answer is the key of the last 24 row,
                                                                                                                    ' not the key of the 20 row the chain started from.
                                                                                                                    myGlobalData.vPozicIgrok = pzz24
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Leaving the Sub ends every loop level at once, so
                                                                                                                    ' the first passing chain in row order is reported
                                                                                                                    ' and no later one can overwrite it.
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
                        End Select
                    Next
                End If
            Next
        End If
        ' n = 1 repeats the same chain over the vPozicProtivnik tables, with fAdvantage_prize_4Z
        ' in place of fAdvantage_loss at every flag test.
        If n = 1 Then
            ' The bound is vNumPozicProtivnik20. With an empty table there is no search, and
            ' vPozicIgrok and vFlag3 keep their old values.
            For j20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                pzz20 = myGlobalData.vPozicProtivnik20(j20, 0)
                ii15 = myGlobalData.vPozicProtivnik20(j20, 1)
                ii27_0 = myGlobalData.vPozicProtivnik20(j20, 3)
                ii27_1 = myGlobalData.vPozicProtivnik20(j20, 4)
                ii24_3 = myGlobalData.vPozicProtivnik20(j20, 5)
                ' Same filter as in the n = 2 branch: fPosRoundPos must accept the key with column
                ' 1, and column 1 must not be flagged, here by fAdvantage_prize_4Z.
                If myGlobalData.f2.fPosRoundPos(pzz20, ii15) And Not myGlobalData.f2.fAdvantage_prize_4Z(ii15) Then
                    For jj15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        pz = myGlobalData.vPozicProtivnik15(jj15, 0)
                        Select Case pz
                            Case pzz20
                                i20 = myGlobalData.vPozicProtivnik15(jj15, 0)
                                i15 = myGlobalData.vPozicProtivnik15(jj15, 1)
                                i27_0 = myGlobalData.vPozicProtivnik15(jj15, 2)
                                i24_3 = myGlobalData.vPozicProtivnik15(jj15, 6)
                                i24_2 = myGlobalData.vPozicProtivnik15(jj15, 7)
                                ' x plays the same exclusion role as in the n = 2 branch: neither
                                ' the 27 row nor the second 15 row may repeat it.
                                x = myGlobalData.vPozicProtivnik15(jj15, 3)

                                ' Columns 6 and 7 of this first 15 row must both be unflagged by
                                ' fAdvantage_prize_4Z before the 27 table is searched.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(i24_3) And Not myGlobalData.f2.fAdvantage_prize_4Z(i24_2) Then
                                    For jj27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                        pz = myGlobalData.vPozicProtivnik27(jj27, 0)
                                        Select Case pz
                                            ' 27 rows are followed when keyed by either of the
                                            ' first 15 row's columns 1 and 2, exactly as above.
                                            Case i15, i27_0

                                                pzz27 = myGlobalData.vPozicProtivnik27(jj27, 0)
                                                m15 = myGlobalData.vPozicProtivnik27(jj27, 1)
                                                m27 = myGlobalData.vPozicProtivnik27(jj27, 2)
                                                m24_3 = myGlobalData.vPozicProtivnik27(jj27, 3)
                                                m24_2 = myGlobalData.vPozicProtivnik27(jj27, 4)
                                                ' The 27 row's columns 3 and 4 must both differ from
                                                ' x; the And 1 again leaves the result unchanged.
                                                If (Not m24_3 = x) And (Not m24_2 = x) And 1 Then

                                                    Dim j As Integer = 0
                                                    If j = 0 Then
                                                        If pz = i15 Then
                                                            z1 = i27_0
                                                            j = 1
                                                        End If
                                                    End If
                                                    If j = 0 Then
                                                        If pz = i27_0 Then
                                                            z1 = i15
                                                            j = 1
                                                        End If
                                                    End If
                                                    ' j is always 1 at this point, and z1 is the
                                                    ' unmatched member of (i15, i27_0).
                                                    If j = 1 Then
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(z1) Then
                                                            ' Second scan of the vPozicProtivnik15 table for
                                                            ' rows keyed by m15 or m27.
                                                            For kk15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                pz = myGlobalData.vPozicProtivnik15(kk15, 0)
                                                                Select Case pz
                                                                    Case m15, m27

                                                                        pzz15 = myGlobalData.vPozicProtivnik15(kk15, 0)
                                                                        s15 = myGlobalData.vPozicProtivnik15(kk15, 1)
                                                                        s27 = myGlobalData.vPozicProtivnik15(kk15, 2)
                                                                        s24_3 = myGlobalData.vPozicProtivnik15(kk15, 6)
                                                                        s24_2 = myGlobalData.vPozicProtivnik15(kk15, 7)
                                                                        sx = myGlobalData.vPozicProtivnik15(kk15, 3)
                                                                        ' sx must avoid x, m24_3 and m24_2, and the second
                                                                        ' 15 row's columns 6 and 7 must be unflagged.
                                                                        If Not sx = x And Not sx = m24_3 And Not sx = m24_2 And Not myGlobalData.f2.fAdvantage_prize_4Z(s24_3) And Not myGlobalData.f2.fAdvantage_prize_4Z(s24_2) Then
                                                                            Dim j0 As Integer = 0
                                                                            If j0 = 0 Then
                                                                                If pz = m15 Then
                                                                                    z2 = m27
                                                                                    j0 = 1
                                                                                End If
                                                                            End If
                                                                            If j0 = 0 Then
                                                                                If pz = m27 Then
                                                                                    z2 = m15
                                                                                    j0 = 1
                                                                                End If
                                                                            End If
                                                                            If j0 = 1 Then
                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(z2) Then
                                                                                    ' The 24 rows are keyed by s15 or s27, and each
                                                                                    ' matching row's column 0 becomes the candidate
                                                                                    ' pzz24.
                                                                                    For jj24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                        pz = myGlobalData.vPozicProtivnik24(jj24, 0)
                                                                                        Select Case pz
                                                                                            Case s15, s27

                                                                                                t24_1 = myGlobalData.vPozicProtivnik24(jj24, 1)
                                                                                                t24_4 = myGlobalData.vPozicProtivnik24(jj24, 4)
                                                                                                t24_5 = myGlobalData.vPozicProtivnik24(jj24, 5)
                                                                                                t24_2 = myGlobalData.vPozicProtivnik24(jj24, 2)
                                                                                                t24_3 = myGlobalData.vPozicProtivnik24(jj24, 3)
                                                                                                pzz24 = myGlobalData.vPozicProtivnik24(jj24, 0)
                                                                                                ' A 24 row whose columns 2 and 3 repeat the 27 row's
                                                                                                ' pair, in either order, is skipped through the
                                                                                                ' empty Then.
                                                                                                If t24_2 = m24_3 And t24_3 = m24_2 Or t24_2 = m24_2 And t24_3 = m24_3 Then

                                                                                                Else
                                                                                                    ' Columns 2 and 3 must avoid sx, and columns 1, 4
                                                                                                    ' and 5 must all be unflagged by
                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                    If Not t24_2 = sx And Not t24_3 = sx And Not myGlobalData.f2.fAdvantage_prize_4Z(t24_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(t24_4) And Not myGlobalData.f2.fAdvantage_prize_4Z(t24_5) Then
                                                                                                        Dim j1 As Integer = 0
                                                                                                        If j1 = 0 Then
                                                                                                            If pz = s15 Then
                                                                                                                z3 = s27
                                                                                                                j1 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If j1 = 0 Then
                                                                                                            If pz = s27 Then
                                                                                                                z3 = s15
                                                                                                                j1 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If j1 = 1 Then
                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(z3) Then
                                                                                                                ' Unlike the n = 2 branch, the candidate must pass
                                                                                                                ' fCourseIsResolved_2 twice, once with n (here 1)
                                                                                                                ' and once with 2, before the Igrok test applies.
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(pzz24, n) And myGlobalData.f2.fCourseIsResolved_2(pzz24, 2) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(pzz24)) Or myGlobalData.Igrok = "0") Then
                                                                                                                    ' The result goes to vPozicIgrok, the same field the
                                                                                                                    ' n = 2 branch writes, together with vFlag3 = 1.
                                                                                                                    myGlobalData.vPozicIgrok = pzz24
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
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds a chain that starts with a 20 row, then a 31 row with the same key, then two 24 rows
    ''' keyed by different members of the 31 row's triple (columns 1, 2 and 3). It accepts the 20
    ''' row's key itself.
    ''' </summary>
    Private Sub fCombo133(ByVal n As Integer)    ''' строил 20 от 31 согласно заданию, затем в 20-ке отрабатывал четырьмя 24-ми согласно заданию, 
        ' Both 24 loops read the same 24 table. jj24 and kk24 are separate counters, so the inner
        ' scan restarts at row 0 for each outer match.
        Dim j20, jj31, jj24, kk24, pz As Integer
        Dim pzz20, ii31, ii24_0, ii24_1, ii24_3 As Integer
        Dim pzz31, m31, m24_0, m24_1, m24_3 As Integer
        Dim pzz24, t24_1, t24_2, t24_3, t24_4, t24_5 As Integer
        Dim qzz24, s24_1, s24_2, s24_3, s24_4, s24_5 As Integer
        ' x, y and z hold members of the triple (m31, m24_0, m24_1) that the current 24 rows did
        ' not match.
        Dim x, y, z As Integer
        ' n = 2 reads only the vPozicIgrok tables, and each flag test in this branch uses
        ' fAdvantage_loss.
        If n = 2 Then
            For j20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                pzz20 = myGlobalData.vPozicIgrok20(j20, 0)
                ii31 = myGlobalData.vPozicIgrok20(j20, 1)
                ii24_0 = myGlobalData.vPozicIgrok20(j20, 3)
                ii24_1 = myGlobalData.vPozicIgrok20(j20, 4)
                ii24_3 = myGlobalData.vPozicIgrok20(j20, 5)
                ' There is no fPosRoundPos test here. A 20 row is skipped only when its column 1
                ' is flagged.
                If Not myGlobalData.f2.fAdvantage_loss(ii31) Then
                    ' Every 31 row whose key equals the 20 row's key is followed, in row order.
                    For jj31 = 0 To myGlobalData.vNumPozicIgrok31 - 1
                        pz = myGlobalData.vPozicIgrok31(jj31, 0)
                        Select Case pz
                            Case pzz20

                                pzz31 = myGlobalData.vPozicIgrok31(jj31, 0)
                                m31 = myGlobalData.vPozicIgrok31(jj31, 1)
                                m24_0 = myGlobalData.vPozicIgrok31(jj31, 2)
                                m24_1 = myGlobalData.vPozicIgrok31(jj31, 3)
                                ' Column 4 (m24_3) is never a lookup key. It is the value that
                                ' neither 24 row may carry in its columns 2 and 3.
                                m24_3 = myGlobalData.vPozicIgrok31(jj31, 4)
                                ' The condition is the constant True, so this block always runs
                                ' for a matching 31 row.
                                If True Then
                                    For jj24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        pz = myGlobalData.vPozicIgrok24(jj24, 0)
                                        Select Case pz
                                            ' A 24 row is taken if its key equals any one of the
                                            ' three triple members.
                                            Case m31, m24_0, m24_1

                                                t24_1 = myGlobalData.vPozicIgrok24(jj24, 1)
                                                t24_4 = myGlobalData.vPozicIgrok24(jj24, 4)
                                                t24_5 = myGlobalData.vPozicIgrok24(jj24, 5)
                                                t24_2 = myGlobalData.vPozicIgrok24(jj24, 2)
                                                t24_3 = myGlobalData.vPozicIgrok24(jj24, 3)
                                                pzz24 = myGlobalData.vPozicIgrok24(jj24, 0)
                                                ' The first 24 row's columns 2 and 3 must both
                                                ' differ from m24_3, and its columns 1, 4 and 5 must
                                                ' all be unflagged.
                                                If Not t24_2 = m24_3 And Not t24_3 = m24_3 And Not myGlobalData.f2.fAdvantage_loss(t24_1) And Not myGlobalData.f2.fAdvantage_loss(t24_4) And Not myGlobalData.f2.fAdvantage_loss(t24_5) Then
                                                    ' x and y are the two triple members this 24 row did
                                                    ' not match. With m31 = 5, m24_0 = 9 and m24_1 = 14,
                                                    ' a row keyed 9 gives x = 5 and y = 14, while a row
                                                    ' keyed 5 gives x = 9 and y = 14. Tests run in the
                                                    ' order m31, m24_0, m24_1, so a repeated value
                                                    ' resolves to the earliest match.
                                                    Dim j0 As Integer = 0
                                                    If j0 = 0 Then
                                                        If pz = m31 Then
                                                            x = m24_0
                                                            y = m24_1
                                                            j0 = 1
                                                        End If
                                                    End If
                                                    If j0 = 0 Then
                                                        If pz = m24_0 Then
                                                            x = m31
                                                            y = m24_1
                                                            j0 = 1
                                                        End If
                                                    End If
                                                    If j0 = 0 Then
                                                        If pz = m24_1 Then
                                                            x = m31
                                                            y = m24_0
                                                            j0 = 1
                                                        End If
                                                    End If
                                                    ' j0 is always 1 here, because the Case above
                                                    ' guarantees that pz equals one of the three.
                                                    If j0 = 1 Then
                                                        ' Not (A And B) rejects only when both x and y are
                                                        ' flagged. If only x is flagged, only a second row
                                                        ' keyed by x can still pass, because a row keyed by
                                                        ' y leaves z = x and fails the z test.
                                                        If Not (myGlobalData.f2.fAdvantage_loss(x) And myGlobalData.f2.fAdvantage_loss(y)) Then
                                                            ' Scans the same 24 table again, from row 0, for
                                                            ' rows keyed by x or y.
                                                            For kk24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                pz = myGlobalData.vPozicIgrok24(kk24, 0)
                                                                Select Case pz
                                                                    Case x, y

                                                                        s24_1 = myGlobalData.vPozicIgrok24(kk24, 1)
                                                                        s24_4 = myGlobalData.vPozicIgrok24(kk24, 4)
                                                                        s24_5 = myGlobalData.vPozicIgrok24(kk24, 5)
                                                                        s24_2 = myGlobalData.vPozicIgrok24(kk24, 2)
                                                                        s24_3 = myGlobalData.vPozicIgrok24(kk24, 3)
                                                                        qzz24 = myGlobalData.vPozicIgrok24(kk24, 0)
                                                                        ' A second row whose columns 2 and 3 equal the first
                                                                        ' row's in either order is skipped through the empty
                                                                        ' Then. This also skips the first row itself if a
                                                                        ' repeated key brings it back.
                                                                        If s24_2 = t24_2 And s24_3 = t24_3 Or s24_2 = t24_3 And s24_3 = t24_2 Then

                                                                        Else
                                                                            ' The second row's columns 2 and 3 must avoid m24_3,
                                                                            ' and its column 1 must be unflagged.
                                                                            If Not s24_2 = m24_3 And Not s24_3 = m24_3 And Not myGlobalData.f2.fAdvantage_loss(s24_1) Then
                                                                                ' z is whichever of x and y this row did not match.
                                                                                ' After this step, each triple member has either
                                                                                ' been followed as a 24 key or passed to
                                                                                ' fAdvantage_loss.
                                                                                Dim j1 As Integer = 0
                                                                                If j1 = 0 Then
                                                                                    If pz = x Then
                                                                                        z = y
                                                                                        j1 = 1
                                                                                    End If
                                                                                End If
                                                                                If j1 = 0 Then
                                                                                    If pz = y Then
                                                                                        z = x
                                                                                        j1 = 1
                                                                                    End If
                                                                                End If
                                                                                If j1 = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_loss(z) Then
                                                                                        ' The value checked and stored is pzz20, the key
                                                                                        ' shared by the 20 and 31 rows; the two 24 rows only
                                                                                        ' confirm it. Igrok works as in fCombo134: "+" adds
                                                                                        ' the fCheck_DangerousCagesAtDagger test, "0"
                                                                                        ' ignores it, and any other value never accepts.
                                                                                        If myGlobalData.f2.fCourseIsResolved_2(pzz20, n) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(pzz20)) Or myGlobalData.Igrok = "0") Then
                                                                                            myGlobalData.vPozicIgrok = pzz20
                                                                                            vFlag3 = 1
                                                                                            ' Exit Sub stops every loop, so the earliest passing
                                                                                            ' 20 row in table order is the one reported.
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
                        End Select
                    Next
                End If
            Next
        End If
        ' n = 1 repeats the same chain over the vPozicProtivnik tables, with fAdvantage_prize_4Z
        ' in every flag test.
        If n = 1 Then
            For j20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                pzz20 = myGlobalData.vPozicProtivnik20(j20, 0)
                ii31 = myGlobalData.vPozicProtivnik20(j20, 1)
                ii24_0 = myGlobalData.vPozicProtivnik20(j20, 3)
                ii24_1 = myGlobalData.vPozicProtivnik20(j20, 4)
                ii24_3 = myGlobalData.vPozicProtivnik20(j20, 5)
                ' As in the n = 2 branch, only column 1 of the 20 row is filtered before the 31
                ' table is scanned.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(ii31) Then
                    For jj31 = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                        pz = myGlobalData.vPozicProtivnik31(jj31, 0)
                        Select Case pz
                            Case pzz20

                                pzz31 = myGlobalData.vPozicProtivnik31(jj31, 0)
                                m31 = myGlobalData.vPozicProtivnik31(jj31, 1)
                                m24_0 = myGlobalData.vPozicProtivnik31(jj31, 2)
                                m24_1 = myGlobalData.vPozicProtivnik31(jj31, 3)
                                m24_3 = myGlobalData.vPozicProtivnik31(jj31, 4)
                                ' Always entered for a 31 row whose key matches pzz20.
                                If True Then
                                    For jj24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        pz = myGlobalData.vPozicProtivnik24(jj24, 0)
                                        Select Case pz
                                            Case m31, m24_0, m24_1

                                                t24_1 = myGlobalData.vPozicProtivnik24(jj24, 1)
                                                t24_4 = myGlobalData.vPozicProtivnik24(jj24, 4)
                                                t24_5 = myGlobalData.vPozicProtivnik24(jj24, 5)
                                                t24_2 = myGlobalData.vPozicProtivnik24(jj24, 2)
                                                t24_3 = myGlobalData.vPozicProtivnik24(jj24, 3)
                                                pzz24 = myGlobalData.vPozicProtivnik24(jj24, 0)
                                                ' Same checks on the first 24 row as in the n = 2
                                                ' branch: columns 2 and 3 must avoid m24_3, and
                                                ' columns 1, 4 and 5 must be unflagged.
                                                If Not t24_2 = m24_3 And Not t24_3 = m24_3 And Not myGlobalData.f2.fAdvantage_prize_4Z(t24_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(t24_4) And Not myGlobalData.f2.fAdvantage_prize_4Z(t24_5) Then
                                                    ' x and y take the two triple members this row did
                                                    ' not match, using the same order of tests as above.
                                                    Dim j0 As Integer = 0
                                                    If j0 = 0 Then
                                                        If pz = m31 Then
                                                            x = m24_0
                                                            y = m24_1
                                                            j0 = 1
                                                        End If
                                                    End If
                                                    If j0 = 0 Then
                                                        If pz = m24_0 Then
                                                            x = m31
                                                            y = m24_1
                                                            j0 = 1
                                                        End If
                                                    End If
                                                    If j0 = 0 Then
                                                        If pz = m24_1 Then
                                                            x = m31
                                                            y = m24_0
                                                            j0 = 1
                                                        End If
                                                    End If
                                                    If j0 = 1 Then
                                                        ' The search goes on unless both x and y are
                                                        ' flagged; the z test below covers the remaining
                                                        ' case.
                                                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(x) And myGlobalData.f2.fAdvantage_prize_4Z(y)) Then
                                                            For kk24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                pz = myGlobalData.vPozicProtivnik24(kk24, 0)
                                                                Select Case pz
                                                                    Case x, y

                                                                        s24_1 = myGlobalData.vPozicProtivnik24(kk24, 1)
                                                                        s24_4 = myGlobalData.vPozicProtivnik24(kk24, 4)
                                                                        s24_5 = myGlobalData.vPozicProtivnik24(kk24, 5)
                                                                        s24_2 = myGlobalData.vPozicProtivnik24(kk24, 2)
                                                                        s24_3 = myGlobalData.vPozicProtivnik24(kk24, 3)
                                                                        qzz24 = myGlobalData.vPozicProtivnik24(kk24, 0)
                                                                        ' A second row that repeats the first row's columns
                                                                        ' 2 and 3, in either order, is skipped.
                                                                        If s24_2 = t24_2 And s24_3 = t24_3 Or s24_2 = t24_3 And s24_3 = t24_2 Then

                                                                        Else
                                                                            ' Columns 2 and 3 must avoid m24_3, and column 1
                                                                            ' must be unflagged by fAdvantage_prize_4Z.
                                                                            If Not s24_2 = m24_3 And Not s24_3 = m24_3 And Not myGlobalData.f2.fAdvantage_prize_4Z(s24_1) Then
                                                                                Dim j1 As Integer = 0
                                                                                If j1 = 0 Then
                                                                                    If pz = x Then
                                                                                        z = y
                                                                                        j1 = 1
                                                                                    End If
                                                                                End If
                                                                                If j1 = 0 Then
                                                                                    If pz = y Then
                                                                                        z = x
                                                                                        j1 = 1
                                                                                    End If
                                                                                End If
                                                                                If j1 = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(z) Then
                                                                                        ' As in fCombo134, this branch needs
                                                                                        ' fCourseIsResolved_2 to accept pzz20 both with n
                                                                                        ' and with 2, followed by the same Igrok test.
                                                                                        If myGlobalData.f2.fCourseIsResolved_2(pzz20, n) And myGlobalData.f2.fCourseIsResolved_2(pzz20, 2) And ((myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(pzz20)) Or myGlobalData.Igrok = "0") Then
                                                                                            ' pzz20 is written to vPozicIgrok, as in the n = 2
                                                                                            ' branch, and vFlag3 marks that a result was found.
                                                                                            myGlobalData.vPozicIgrok = pzz20
                                                                                            vFlag3 = 1
                                                                                            ' Leaving here ends the search with the first
                                                                                            ' passing chain; if no chain passes, the method
                                                                                            ' returns without writing anything.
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
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

#End Region

End Class
