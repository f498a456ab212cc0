' Three searches over the class's position tables (VPozicProtivnik13, 15, 20, 24, 27 and 30, each
' read from row 0 up to its VNumPozicProtivnik count) look for a chain of linked rows. When a
' chain is found, the search writes one cell into vPozicIgrok, sets vFlag3 to 1 and returns at
' once. Each search starts from a VPozicProtivnik20 row that passes f2.fPosRoundPos, then passes
' values from one row to the next: a column read in one table becomes the key matched against
' column 0 of the next. Along the way, linked cells must make f2.fAdvantage_prize_4Z return False,
' some columns must differ from a value fixed earlier, and the final cell must pass
' f2.fCourseIsResolved_2 with argument 2. None of the three reads anything another writes, and
' when no chain qualifies, vPozicIgrok and vFlag3 keep whatever they held before.
Partial Public Class myPriv1

    'Перекрытие в центральные клетки при уголке 14Z на 6-й линии, 11B на 4-й линии
    Private Sub fProtection_14Z_11B_12_Plus_11B_24Z_Plus_11B_22_Plus_12_22_13Z_Plus_22_13Z()
        ' icnk is the found flag for each run of If blocks below. It is reset to 0 first, and each
        ' block runs only while it is still 0 and sets it to 1 on a match. So each run behaves
        ' like If/ElseIf: the first matching branch wins, even when two of the compared values are
        ' equal.
        Dim icnk As Integer = 0
        ' Pk holds, in slots 1 to 3, the three values of a VPozicProtivnik13 row (from columns 0,
        ' 3, 4 and 5) that remain once the one equal to xj is dropped; the other slots are never
        ' filled here. Pk2 and m2 later hold the two of those three that remain after one of them
        ' is matched in VPozicProtivnik20.
        Dim Pk(30) As Integer, Pk2 As Integer, xi As Integer, xj As Integer
        Dim k2 As Integer, xk As Integer, j1 As Integer, yj As Integer
        Dim i2 As Integer, i3 As Integer, i4 As Integer, xi0 As Integer, yi0 As Integer, zi0 As Integer
        Dim xi1 As Integer, xi2 As Integer, xi3 As Integer, xi4 As Integer, yi1 As Integer, yi2 As Integer
        Dim yi3 As Integer, yi4 As Integer, k1 As Integer, m2 As Integer, zi1 As Integer, zi2 As Integer
        Dim zi3 As Integer, zi4 As Integer, j2 As Integer, m1 As Integer, l As Integer, j3 As Integer
        Dim k3m As Integer, nx As Integer
        Dim ny As Boolean, p As Boolean
        Dim xj0 As Integer, yj0 As Integer, zj0 As Integer, xj4 As Integer, yj4 As Integer, zj4 As Integer
        Dim skx0 As Integer, sky0 As Integer, skz0 As Integer, sknx As Integer, skny As Integer, k2m As Integer
        ' Each VPozicProtivnik20 row offers its column 0 as the candidate xj, which is the value
        ' written to vPozicIgrok if every later step finds a match. Every table is scanned from
        ' index 0 upward and the sub leaves on the first full match, so lower row indices take
        ' priority at every level of nesting.
        For j = 0 To VNumPozicProtivnik20 - 1
            xj = VPozicProtivnik20(j, 0)
            yj = VPozicProtivnik20(j, 1)
            j1 = VPozicProtivnik20(j, 3)
            j2 = VPozicProtivnik20(j, 4)
            j3 = VPozicProtivnik20(j, 5)
            ' A candidate goes on only if f2.fPosRoundPos returns True for the pair (column 0,
            ' column 1) and f2.fAdvantage_prize_4Z returns False for column 1. The VB And operator
            ' does not short-circuit, so both calls are made for every row, even when the first
            ' already fails.
            If f2.fPosRoundPos(xj, yj) = True And f2.fAdvantage_prize_4Z(yj) = False Then
                ' The VPozicProtivnik30 loop only requires xj to appear in column 0 of some row.
                ' Nothing inside reads i, so a second matching row would repeat the same inner
                ' search with the same outcome.
                For i = 0 To VNumPozicProtivnik30 - 1
                    xi = VPozicProtivnik30(i, 0)
                    If xi = xj Then
                        ' A VPozicProtivnik13 row is used when xj equals any one of its columns 0,
                        ' 3, 4 or 5. A Case with four comma-separated values matches if any of
                        ' them is equal.
                        For k = 0 To VNumPozicProtivnik13 - 1
                            xk = VPozicProtivnik13(k, 0)
                            i2 = VPozicProtivnik13(k, 3)
                            i3 = VPozicProtivnik13(k, 4)
                            i4 = VPozicProtivnik13(k, 5)
                            Select Case xj
                                Case xk, i2, i3, i4
                                    xi0 = VPozicProtivnik13(k, 0)
                                    xi1 = VPozicProtivnik13(k, 3)
                                    xi2 = VPozicProtivnik13(k, 4)
                                    xi3 = VPozicProtivnik13(k, 5)
                                    ' Columns 8 and 9 of the matched row must both make
                                    ' f2.fAdvantage_prize_4Z return False before the row is used.
                                    ' xi0 to xi3 only repeat columns 0, 3, 4 and 5.
                                    xi4 = VPozicProtivnik13(k, 8)
                                    yi4 = VPozicProtivnik13(k, 9)
                                    If f2.fAdvantage_prize_4Z(xi4) = False And f2.fAdvantage_prize_4Z(yi4) = False Then
                                        ' Pk(1) to Pk(3) receive the row's other three values in
                                        ' column order, with xj left out. Example: columns 0, 3, 4
                                        ' and 5 hold 40, 41, 42, 43 and xj = 42; the tests against
                                        ' 40 and 41 fail and the test against 42 matches, so Pk
                                        ' becomes 40, 41, 43. If xj appears twice in the row, only
                                        ' the earlier column is dropped.
                                        icnk = 0
                                        If icnk = 0 Then
                                            If xj = xk Then
                                                Pk(1) = i2
                                                Pk(2) = i3
                                                Pk(3) = i4
                                                icnk = 1
                                            End If
                                        End If
                                        If icnk = 0 Then
                                            If xj = i2 Then
                                                Pk(1) = xk
                                                Pk(2) = i3
                                                Pk(3) = i4
                                                icnk = 1
                                            End If
                                        End If
                                        If icnk = 0 Then
                                            If xj = i3 Then
                                                Pk(1) = xk
                                                Pk(2) = i2
                                                Pk(3) = i4
                                                icnk = 1
                                            End If
                                        End If
                                        If icnk = 0 Then
                                            If xj = i4 Then
                                                Pk(1) = xk
                                                Pk(2) = i2
                                                Pk(3) = i3
                                                icnk = 1
                                            End If
                                        End If
                                        ' icnk is always 1 here, because the Case above admits
                                        ' only rows where xj equals one of the four values, so one
                                        ' of the four blocks has matched.
                                        If icnk = 1 Then
                                            If True Then
                                                ' The next step takes each VPozicProtivnik15 row
                                                ' whose column 0 is xj. Its columns 1 and 2 (zi2,
                                                ' zi3) are what the last step compares against. Its
                                                ' column 3 (zi4) is the value that later rows must
                                                ' not carry in their own column 3, or in columns 3
                                                ' and 4 for VPozicProtivnik27.
                                                For k1 = 0 To VNumPozicProtivnik15 - 1
                                                    xk = VPozicProtivnik15(k1, 0)
                                                    Select Case xk
                                                        Case xj
                                                            zi1 = VPozicProtivnik15(k1, 0)
                                                            zi2 = VPozicProtivnik15(k1, 1)
                                                            zi3 = VPozicProtivnik15(k1, 2)
                                                            ' xi4 and yi4 are reused for columns 6 and 7 of this
                                                            ' row. Their values from VPozicProtivnik13 were
                                                            ' already tested above and are not needed again.
                                                            xi4 = VPozicProtivnik15(k1, 6)
                                                            yi4 = VPozicProtivnik15(k1, 7)
                                                            zi4 = VPozicProtivnik15(k1, 3)
                                                            If f2.fAdvantage_prize_4Z(xi4) = False And f2.fAdvantage_prize_4Z(yi4) = False Then
                                                                ' VPozicProtivnik20 is scanned again, this time for
                                                                ' rows whose column 0 is one of the three partners
                                                                ' in Pk. Only column 1 of such a row is tested, and
                                                                ' it must make f2.fAdvantage_prize_4Z return False.
                                                                For m1 = 0 To VNumPozicProtivnik20 - 1
                                                                    xk = VPozicProtivnik20(m1, 0)
                                                                    Select Case xk
                                                                        Case Pk(1), Pk(2), Pk(3)
                                                                            yi0 = VPozicProtivnik20(m1, 0)
                                                                            yi1 = VPozicProtivnik20(m1, 1)
                                                                            yi2 = VPozicProtivnik20(m1, 3)
                                                                            yi3 = VPozicProtivnik20(m1, 4)
                                                                            zi0 = VPozicProtivnik20(m1, 5)
                                                                            If f2.fAdvantage_prize_4Z(yi1) = False Then
                                                                                ' The matched partner is split off, and Pk2 and m2
                                                                                ' receive the other two Pk values in slot order.
                                                                                ' With Pk = 40, 41, 43 and xk = 41, the first test
                                                                                ' fails and the second matches, giving Pk2 = 40 and
                                                                                ' m2 = 43.
                                                                                icnk = 0
                                                                                If icnk = 0 Then
                                                                                    If xk = Pk(1) Then
                                                                                        Pk2 = Pk(2)
                                                                                        m2 = Pk(3)
                                                                                        icnk = 1
                                                                                    End If
                                                                                End If
                                                                                If icnk = 0 Then
                                                                                    If xk = Pk(2) Then
                                                                                        Pk2 = Pk(1)
                                                                                        m2 = Pk(3)
                                                                                        icnk = 1
                                                                                    End If
                                                                                End If
                                                                                If icnk = 0 Then
                                                                                    If xk = Pk(3) Then
                                                                                        Pk2 = Pk(1)
                                                                                        m2 = Pk(2)
                                                                                        icnk = 1
                                                                                    End If
                                                                                End If
                                                                                If icnk = 1 Then
                                                                                    If True Then
                                                                                        ' Each VPozicProtivnik15 row keyed by Pk2 or m2 is
                                                                                        ' examined. Its columns 1 and 2 (yj0, zj0) become
                                                                                        ' the keys for the VPozicProtivnik27 step.
                                                                                        For l = 0 To VNumPozicProtivnik15 - 1
                                                                                            xk = VPozicProtivnik15(l, 0)
                                                                                            Select Case xk
                                                                                                Case Pk2, m2
                                                                                                    xj0 = VPozicProtivnik15(l, 0)
                                                                                                    yj0 = VPozicProtivnik15(l, 1)
                                                                                                    zj0 = VPozicProtivnik15(l, 2)
                                                                                                    xj4 = VPozicProtivnik15(l, 6)
                                                                                                    yj4 = VPozicProtivnik15(l, 7)
                                                                                                    zj4 = VPozicProtivnik15(l, 3)
                                                                                                    ' Column 3 of this row must differ from zi4, the
                                                                                                    ' column 3 value of xj's own VPozicProtivnik15 row.
                                                                                                    ' Its columns 6 and 7 must both make
                                                                                                    ' f2.fAdvantage_prize_4Z return False.
                                                                                                    If zj4 <> zi4 And f2.fAdvantage_prize_4Z(xj4) = False And f2.fAdvantage_prize_4Z(yj4) = False Then
                                                                                                        ' k3m receives whichever of Pk2 and m2 the row was
                                                                                                        ' not keyed by. Because the Case guarantees that one
                                                                                                        ' of them matched, icnk always ends at 1. When Pk2
                                                                                                        ' and m2 are equal, the first block wins.
                                                                                                        icnk = 0
                                                                                                        If icnk = 0 Then
                                                                                                            If xk = Pk2 Then
                                                                                                                k3m = m2
                                                                                                                icnk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If icnk = 0 Then
                                                                                                            If xk = m2 Then
                                                                                                                k3m = Pk2
                                                                                                                icnk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If icnk = 1 Then
                                                                                                            If True Then
                                                                                                                ' VPozicProtivnik27 is searched for rows whose
                                                                                                                ' column 0 is either of this VPozicProtivnik15 row's
                                                                                                                ' two linked cells.
                                                                                                                For k2 = 0 To VNumPozicProtivnik27 - 1
                                                                                                                    xk = VPozicProtivnik27(k2, 0)
                                                                                                                    Select Case xk
                                                                                                                        Case yj0, zj0
                                                                                                                            skx0 = VPozicProtivnik27(k2, 0)
                                                                                                                            sky0 = VPozicProtivnik27(k2, 1)
                                                                                                                            skz0 = VPozicProtivnik27(k2, 2)
                                                                                                                            sknx = VPozicProtivnik27(k2, 3)
                                                                                                                            skny = VPozicProtivnik27(k2, 4)
                                                                                                                            ' Neither column 3 nor column 4 of the
                                                                                                                            ' VPozicProtivnik27 row may equal zi4, and its
                                                                                                                            ' columns 1 and 2 must both make
                                                                                                                            ' f2.fAdvantage_prize_4Z return False.
                                                                                                                            If sknx <> zi4 And skny <> zi4 And f2.fAdvantage_prize_4Z(skz0) = False And f2.fAdvantage_prize_4Z(sky0) = False Then
                                                                                                                                ' k2m becomes the one of yj0 and zj0 that the
                                                                                                                                ' VPozicProtivnik27 row was not keyed by. Example:
                                                                                                                                ' yj0 = 55, zj0 = 56 and a row keyed by 56 give k2m
                                                                                                                                ' = 55.
                                                                                                                                icnk = 0
                                                                                                                                If icnk = 0 Then
                                                                                                                                    If xk = yj0 Then
                                                                                                                                        k2m = zj0
                                                                                                                                        icnk = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If icnk = 0 Then
                                                                                                                                    If xk = zj0 Then
                                                                                                                                        k2m = yj0
                                                                                                                                        icnk = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If icnk = 1 Then
                                                                                                                                    If True Then
                                                                                                                                        ' The chain closes only when k2m equals zi2 or zi3
                                                                                                                                        ' from xj's own VPozicProtivnik15 row, and nx is
                                                                                                                                        ' then the other of the two. If k2m equals neither,
                                                                                                                                        ' icnk stays 0 and this VPozicProtivnik27 row is
                                                                                                                                        ' passed over. Example: zi2 = 55, zi3 = 57 and k2m =
                                                                                                                                        ' 55 give nx = 57.
                                                                                                                                        icnk = 0
                                                                                                                                        If icnk = 0 Then
                                                                                                                                            If k2m = zi2 Then
                                                                                                                                                nx = zi3
                                                                                                                                                icnk = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If icnk = 0 Then
                                                                                                                                            If k2m = zi3 Then
                                                                                                                                                nx = zi2
                                                                                                                                                icnk = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If icnk = 1 Then
                                                                                                                                            ' nx must make f2.fAdvantage_prize_4Z return False.
                                                                                                                                            ' The last check is f2.fCourseIsResolved_2 on the
                                                                                                                                            ' candidate xj with argument 2.
                                                                                                                                            ny = f2.fAdvantage_prize_4Z(nx)
                                                                                                                                            If ny = False Then
                                                                                                                                                p = f2.fCourseIsResolved_2(xj, 2)
                                                                                                                                                If p = True Then
                                                                                                                                                    ' On success, xj goes to vPozicIgrok and vFlag3
                                                                                                                                                    ' becomes 1. Exit Sub then leaves every nested loop
                                                                                                                                                    ' at once, so no later row can overwrite the result.
                                                                                                                                                    vPozicIgrok = xj
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                    Exit Sub
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                    End Select
                                                                                                                Next k2
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next l
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                    End Select
                                                                Next m1
                                                            End If
                                                    End Select
                                                Next k1
                                            End If
                                        End If
                                    End If
                            End Select
                        Next k
                    End If
                Next i
            End If
        Next j
    End Sub
    'Перекрытие в центральную клетку при уголке 14Z на 6-й линии, 11B на 4-й линии
    Private Sub fProtection_14Z_12_Plus_12_13()
        ' icnk again records which of two If blocks matched, and the first match wins.
        Dim icnk As Integer
        Dim xj00 As Integer, yj00 As Integer, xj10 As Integer, yj10 As Integer, zj10 As Integer
        Dim xig6a As Integer, xk6a As Integer, zi6a As Integer, yi6a As Integer, xi6a As Integer
        Dim lj60 As Integer, mj60 As Integer, nj60 As Integer
        Dim xaj6a As Integer, xbj6a As Integer, xcj6a As Integer, kgj6aa As Integer, kbj6aa As Integer, zhj6a As Integer
        Dim yaj6a As Integer, p6a As Boolean
        ' The entry filter matches the first search. Column 0 of a VPozicProtivnik20 row is the
        ' candidate, f2.fPosRoundPos on columns 0 and 1 must return True, and
        ' f2.fAdvantage_prize_4Z on column 1 must return False.
        For j5a = 0 To VNumPozicProtivnik20 - 1
            xj00 = VPozicProtivnik20(j5a, 0)
            yj00 = VPozicProtivnik20(j5a, 1)
            xj10 = VPozicProtivnik20(j5a, 3)
            yj10 = VPozicProtivnik20(j5a, 4)
            zj10 = VPozicProtivnik20(j5a, 5)
            If f2.fPosRoundPos(xj00, yj00) = True And f2.fAdvantage_prize_4Z(yj00) = False Then
                ' The VPozicProtivnik30 loop only requires the candidate to appear in its column
                ' 0. ig6a is not read inside, so each matching row repeats the same search.
                For ig6a = 0 To VNumPozicProtivnik30 - 1
                    xig6a = VPozicProtivnik30(ig6a, 0)
                    If xig6a = xj00 Then
                        ' Each VPozicProtivnik15 row keyed by the candidate supplies three things.
                        ' Columns 1 and 2 (yi6a, xi6a) are the two linked cells. Column 3 (nj60)
                        ' is the value that later rows must avoid. Columns 6 and 7 (lj60, mj60)
                        ' must make f2.fAdvantage_prize_4Z return False.
                        For k6a = 0 To VNumPozicProtivnik15 - 1
                            xk6a = VPozicProtivnik15(k6a, 0)
                            If xk6a = xj00 Then
                                zi6a = VPozicProtivnik15(k6a, 0)
                                yi6a = VPozicProtivnik15(k6a, 1)
                                xi6a = VPozicProtivnik15(k6a, 2)
                                lj60 = VPozicProtivnik15(k6a, 6)
                                mj60 = VPozicProtivnik15(k6a, 7)
                                nj60 = VPozicProtivnik15(k6a, 3)
                                If f2.fAdvantage_prize_4Z(lj60) = False And f2.fAdvantage_prize_4Z(mj60) = False Then
                                    ' A VPozicProtivnik24 row continues the chain when its column
                                    ' 0 is one of the two linked cells. Unlike the first search,
                                    ' there is no VPozicProtivnik13, VPozicProtivnik20 or
                                    ' VPozicProtivnik27 step after this.
                                    For m6a = 0 To VNumPozicProtivnik24 - 1
                                        xk6a = VPozicProtivnik24(m6a, 0)
                                        Select Case xk6a
                                            Case yi6a, xi6a
                                                xaj6a = VPozicProtivnik24(m6a, 1)
                                                xbj6a = VPozicProtivnik24(m6a, 4)
                                                xcj6a = VPozicProtivnik24(m6a, 5)
                                                kgj6aa = VPozicProtivnik24(m6a, 2)
                                                kbj6aa = VPozicProtivnik24(m6a, 3)
                                                zhj6a = VPozicProtivnik24(m6a, 0)
                                                ' Columns 2 and 3 of the VPozicProtivnik24 row must
                                                ' both differ from nj60, and columns 1, 4 and 5 must
                                                ' all make f2.fAdvantage_prize_4Z return False. All
                                                ' five operands are evaluated, because And does not
                                                ' short-circuit.
                                                If kgj6aa <> nj60 And kbj6aa <> nj60 And f2.fAdvantage_prize_4Z(xaj6a) = False And f2.fAdvantage_prize_4Z(xbj6a) = False And f2.fAdvantage_prize_4Z(xcj6a) = False Then
                                                    ' yaj6a receives the linked cell that the
                                                    ' VPozicProtivnik24 row was not keyed by. Example:
                                                    ' yi6a = 60, xi6a = 61 and a row keyed by 61 give
                                                    ' yaj6a = 60. If both linked cells are equal, the
                                                    ' first block matches and yaj6a is that same value.
                                                    icnk = 0
                                                    If icnk = 0 Then
                                                        If xk6a = yi6a Then
                                                            yaj6a = xi6a
                                                            icnk = 1
                                                        End If
                                                    End If
                                                    If icnk = 0 Then
                                                        If xk6a = xi6a Then
                                                            yaj6a = yi6a
                                                            icnk = 1
                                                        End If
                                                    End If
                                                    If icnk = 1 Then
                                                        ' The remaining linked cell must also make
                                                        ' f2.fAdvantage_prize_4Z return False before
                                                        ' f2.fCourseIsResolved_2 is called on the candidate
                                                        ' with argument 2.
                                                        If f2.fAdvantage_prize_4Z(yaj6a) = False Then
                                                            p6a = f2.fCourseIsResolved_2(xj00, 2)
                                                            If p6a = True Then
                                                                ' The VPozicProtivnik20 candidate is the cell
                                                                ' reported. Exit Sub stops at the first
                                                                ' VPozicProtivnik24 row that completes the chain.
                                                                vPozicIgrok = xj00
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next m6a
                                End If
                            End If
                        Next k6a
                    End If
                Next ig6a
            End If
        Next j5a
    End Sub
    ''' <summary>
    ''' The chain here runs from a VPozicProtivnik20 candidate through VPozicProtivnik13,
    ''' VPozicProtivnik15 and two linked VPozicProtivnik24 rows. Unlike the two searches above, it
    ''' reports column 0 of the second VPozicProtivnik24 row rather than the candidate itself. It
    ''' has no VPozicProtivnik30 step, and it runs only when Protivnik holds the string "0".
    ''' </summary>
    Private Sub fProtection_14Z_11B_12_Plus_12_13_Plus_11B_13_23()
        Dim xj As Integer, yj As Integer, j1 As Integer, j2 As Integer, j3 As Integer
        Dim xj0 As Integer
        Dim icnk As Integer
        ' Pk has slots 0 to 3, and only slots 1 to 3 are filled. m2 later holds whichever of zi2
        ' and zi3 the first VPozicProtivnik24 row was not keyed by.
        Dim Pk(3) As Integer, m2 As Integer
        Dim xk As Integer, i2 As Integer, i3 As Integer, i4 As Integer
        Dim xi0 As Integer, xi1 As Integer, xi2 As Integer, xi3 As Integer, xi4 As Integer, yi4 As Integer
        Dim zi1 As Integer, zi2 As Integer, zi3 As Integer, zi4 As Integer
        Dim xm1 As Integer, xpp As Integer, ypp As Integer, zpp As Integer
        Dim xm5a As Integer, xizm5a As Integer, xjzm5a As Integer, xkzm5a As Integer
        Dim kgzm5aa As Integer, kbzm5aa As Integer, gfzm5aa As Integer
        Dim sfbm5a As Integer, st2 As Integer
        Dim qm5a As Boolean
        ' For any other value of Protivnik, the whole body is skipped and the sub returns without
        ' touching vPozicIgrok or vFlag3.
        If Protivnik = "0" Then
            For j = 0 To VNumPozicProtivnik20 - 1
                xj = VPozicProtivnik20(j, 0)
                yj = VPozicProtivnik20(j, 1)
                j1 = VPozicProtivnik20(j, 3)
                j2 = VPozicProtivnik20(j, 4)
                j3 = VPozicProtivnik20(j, 5)
                ' The entry filter is the same as in the other two searches: f2.fPosRoundPos on
                ' columns 0 and 1 must return True, and f2.fAdvantage_prize_4Z on column 1 must
                ' return False.
                If f2.fPosRoundPos(xj, yj) = True And f2.fAdvantage_prize_4Z(yj) = False Then
                    ' xj is matched against columns 0, 3, 4 and 5 of each VPozicProtivnik13 row.
                    ' xi0, xi1 and xi2 keep columns 0, 3 and 4, and the Pk split further down
                    ' copies one of them into xj0.
                    For k = 0 To VNumPozicProtivnik13 - 1
                        xk = VPozicProtivnik13(k, 0)
                        i2 = VPozicProtivnik13(k, 3)
                        i3 = VPozicProtivnik13(k, 4)
                        i4 = VPozicProtivnik13(k, 5)
                        Select Case xj
                            Case xk, i2, i3, i4
                                xi0 = VPozicProtivnik13(k, 0)
                                xi1 = VPozicProtivnik13(k, 3)
                                xi2 = VPozicProtivnik13(k, 4)
                                xi3 = VPozicProtivnik13(k, 5)
                                xi4 = VPozicProtivnik13(k, 8)
                                yi4 = VPozicProtivnik13(k, 9)
                                ' Columns 8 and 9 of the VPozicProtivnik13 row must both make
                                ' f2.fAdvantage_prize_4Z return False, as in the first search.
                                If f2.fAdvantage_prize_4Z(xi4) = False And f2.fAdvantage_prize_4Z(yi4) = False Then
                                    icnk = 0
                                    ' Pk(1) to Pk(3) receive the row's three values other than xj,
                                    ' in column order, with the first equal column dropped.
                                    ' Example: values 40, 41, 42, 43 and xj = 40 give Pk = 41, 42,
                                    ' 43. These three are what the second VPozicProtivnik24 row's
                                    ' key must match at the end.
                                    If icnk = 0 Then
                                        If xj = xk Then
                                            Pk(1) = i2
                                            Pk(2) = i3
                                            Pk(3) = i4
                                            icnk = 1
                                        End If
                                    End If
                                    If icnk = 0 Then
                                        If xj = i2 Then
                                            Pk(1) = xk
                                            Pk(2) = i3
                                            Pk(3) = i4
                                            icnk = 1
                                        End If
                                    End If
                                    If icnk = 0 Then
                                        If xj = i3 Then
                                            Pk(1) = xk
                                            Pk(2) = i2
                                            Pk(3) = i4
                                            icnk = 1
                                        End If
                                    End If
                                    If icnk = 0 Then
                                        If xj = i4 Then
                                            Pk(1) = xk
                                            Pk(2) = i2
                                            Pk(3) = i3
                                            icnk = 1
                                        End If
                                    End If
                                    If icnk = 1 Then
                                        If True Then
                                            ' From xj's VPozicProtivnik15 row, zi2 and zi3
                                            ' (columns 1 and 2) become the keys for the first
                                            ' VPozicProtivnik24 search. zi4 (column 3) is the
                                            ' value that columns 2 and 3 of both VPozicProtivnik24
                                            ' rows must avoid.
                                            For k1 = 0 To VNumPozicProtivnik15 - 1
                                                xk = VPozicProtivnik15(k1, 0)
                                                Select Case xk
                                                    Case xj
                                                        zi1 = VPozicProtivnik15(k1, 0)
                                                        zi2 = VPozicProtivnik15(k1, 1)
                                                        zi3 = VPozicProtivnik15(k1, 2)
                                                        xi4 = VPozicProtivnik15(k1, 6)
                                                        yi4 = VPozicProtivnik15(k1, 7)
                                                        zi4 = VPozicProtivnik15(k1, 3)
                                                        If f2.fAdvantage_prize_4Z(xi4) = False And f2.fAdvantage_prize_4Z(yi4) = False Then
                                                            ' The first VPozicProtivnik24 row is keyed by zi2 or
                                                            ' zi3. Its column 1 (xm1) becomes the key of the
                                                            ' second VPozicProtivnik24 search, and its columns 2
                                                            ' and 3 (xpp, ypp) form the pair that the second row
                                                            ' must not repeat. xi4 and yi4 are reused here for
                                                            ' columns 4 and 5.
                                                            For m1 = 0 To VNumPozicProtivnik24 - 1
                                                                xk = VPozicProtivnik24(m1, 0)
                                                                Select Case xk
                                                                    Case zi2, zi3
                                                                        xm1 = VPozicProtivnik24(m1, 1)
                                                                        xi4 = VPozicProtivnik24(m1, 4)
                                                                        yi4 = VPozicProtivnik24(m1, 5)
                                                                        xpp = VPozicProtivnik24(m1, 2)
                                                                        ypp = VPozicProtivnik24(m1, 3)
                                                                        zpp = VPozicProtivnik24(m1, 0)
                                                                        ' Columns 2 and 3 must both differ from zi4, and
                                                                        ' columns 4 and 5 must both make
                                                                        ' f2.fAdvantage_prize_4Z return False.
                                                                        If xpp <> zi4 And ypp <> zi4 And f2.fAdvantage_prize_4Z(xi4) = False And f2.fAdvantage_prize_4Z(yi4) = False Then
                                                                            ' m2 is whichever of zi2 and zi3 this row was not
                                                                            ' keyed by, and it must also make
                                                                            ' f2.fAdvantage_prize_4Z return False. Example: zi2
                                                                            ' = 50, zi3 = 51 and a row keyed by 50 give m2 = 51.
                                                                            icnk = 0
                                                                            If icnk = 0 Then
                                                                                If xk = zi2 Then
                                                                                    m2 = zi3
                                                                                    icnk = 1
                                                                                End If
                                                                            End If
                                                                            If icnk = 0 Then
                                                                                If xk = zi3 Then
                                                                                    m2 = zi2
                                                                                    icnk = 1
                                                                                End If
                                                                            End If
                                                                            If icnk = 1 Then
                                                                                If f2.fAdvantage_prize_4Z(m2) = False Then
                                                                                    ' The second VPozicProtivnik24 search takes rows
                                                                                    ' whose column 0 equals xm1. gfzm5aa is read from
                                                                                    ' column 0, so it always equals xm1.
                                                                                    For m5a = 0 To VNumPozicProtivnik24 - 1
                                                                                        xm5a = VPozicProtivnik24(m5a, 0)
                                                                                        Select Case xm5a
                                                                                            Case xm1
                                                                                                xizm5a = VPozicProtivnik24(m5a, 1)
                                                                                                xjzm5a = VPozicProtivnik24(m5a, 4)
                                                                                                xkzm5a = VPozicProtivnik24(m5a, 5)
                                                                                                kgzm5aa = VPozicProtivnik24(m5a, 2)
                                                                                                kbzm5aa = VPozicProtivnik24(m5a, 3)
                                                                                                gfzm5aa = VPozicProtivnik24(m5a, 0)
                                                                                                ' A row whose columns 2 and 3 hold the same pair as
                                                                                                ' xpp and ypp, in either order, falls into the empty
                                                                                                ' Then branch and is skipped. Example: xpp = 70 and
                                                                                                ' ypp = 71 reject rows holding (70, 71) or (71, 70)
                                                                                                ' but accept (70, 72). The same row as the first one
                                                                                                ' can still be picked up if both key values
                                                                                                ' coincide.
                                                                                                If (kgzm5aa = xpp And kbzm5aa = ypp) Or (kgzm5aa = ypp And kbzm5aa = xpp) Then
                                                                                                Else
                                                                                                    ' Any other row needs columns 2 and 3 different from
                                                                                                    ' zi4, and columns 1, 4 and 5 that all make
                                                                                                    ' f2.fAdvantage_prize_4Z return False.
                                                                                                    If kgzm5aa <> zi4 And kbzm5aa <> zi4 And f2.fAdvantage_prize_4Z(xizm5a) = False And f2.fAdvantage_prize_4Z(xjzm5a) = False And f2.fAdvantage_prize_4Z(xkzm5a) = False Then
                                                                                                        ' xm1 must equal one of the three Pk values. sfbm5a
                                                                                                        ' and st2 then take the other two in slot order, and
                                                                                                        ' xj0 is set from xi0, xi1 or xi2 by the slot
                                                                                                        ' matched. If xm1 is not in Pk, icnk stays 0 and
                                                                                                        ' this row is dropped. Example: Pk = 41, 42, 43 and
                                                                                                        ' xm1 = 42 give sfbm5a = 41 and st2 = 43.
                                                                                                        icnk = 0
                                                                                                        If icnk = 0 Then
                                                                                                            If xm1 = Pk(1) Then
                                                                                                                sfbm5a = Pk(2)
                                                                                                                st2 = Pk(3)
                                                                                                                xj0 = xi0
                                                                                                                icnk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If icnk = 0 Then
                                                                                                            If xm1 = Pk(2) Then
                                                                                                                sfbm5a = Pk(1)
                                                                                                                st2 = Pk(3)
                                                                                                                xj0 = xi1
                                                                                                                icnk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If icnk = 0 Then
                                                                                                            If xm1 = Pk(3) Then
                                                                                                                sfbm5a = Pk(1)
                                                                                                                st2 = Pk(2)
                                                                                                                xj0 = xi2
                                                                                                                icnk = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If icnk = 1 Then
                                                                                                            ' Both remaining Pk values must make
                                                                                                            ' f2.fAdvantage_prize_4Z return False. Only then is
                                                                                                            ' f2.fCourseIsResolved_2 called on gfzm5aa with
                                                                                                            ' argument 2.
                                                                                                            If f2.fAdvantage_prize_4Z(sfbm5a) = False And f2.fAdvantage_prize_4Z(st2) = False Then
                                                                                                                qm5a = f2.fCourseIsResolved_2(gfzm5aa, 2)
                                                                                                                If qm5a = True Then
                                                                                                                    ' The reported cell is gfzm5aa, which equals xm1, so
                                                                                                                    ' vPozicIgrok gets a cell reached through the chain
                                                                                                                    ' rather than the starting candidate xj. Exit Sub
                                                                                                                    ' stops at the first such row.
                                                                                                                    vPozicIgrok = gfzm5aa
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next m5a
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next m1
                                                        End If
                                                End Select
                                            Next k1
                                        End If
                                    End If
                                End If
                        End Select
                    Next k
                End If
            Next j
        End If
    End Sub
End Class
