' Three private subs search the row tables held in myGlobalData for a key that starts a chain of
' linked rows. A row links to the next when its column 0 equals a key taken from the earlier row.
' The tables are scanned with nested linear loops, so cost grows with the product of table sizes,
' and the first complete chain in scan order wins. On a hit the key goes into
' myGlobalData.vPozicIgrok, vFlag3 is set to 1 and the sub exits; with no hit neither is written.
' These subs set vFlag3 but never clear it, so a 1 left from an earlier call looks like a new hit.
Partial Public Class myPriv1
    ''' <summary>
    ''' Chooses between two mirrored searches by n. With 2 it scans the vPozicIgrok tables, and
    ''' every filter requires f2.fAdvantage_loss to return False. With 1 it scans the
    ''' vPozicProtivnik tables and filters with f2.fAdvantage_prize_4Z instead. Any other n returns
    ''' without touching state. The chain is a 24-table row, then two distinct 15-table rows sharing
    ''' its key, then a third 15-table row reached from the second, then a 27-table row reached from
    ''' the third that must tie back to the first 15-table row.
    ''' </summary>
    Private Sub fCombo64(ByVal n As Integer)
        Dim numLine As Integer
        Dim numLine1 As Integer
        Dim numLine2 As Integer
        Dim numLine3 As Integer
        Dim numLine100 As Integer
        Dim m As Integer
        Dim m0, m1, m2 As Integer
        Dim v0, v1 As Integer
        Dim w0 As Integer
        Dim f1_0 As Integer
        Dim f2_0 As Integer
        Dim f2_1 As Integer
        Dim f4_0 As Integer
        Dim f5_0 As Integer
        Dim g1_0 As Integer
        Dim g2_0 As Integer
        Dim g2_1 As Integer
        Dim g4_0 As Integer
        Dim g5_0 As Integer
        ' st is a one-shot flag. It is reset to 0 before each group of alternative assignments, so
        ' only the first alternative that matches assigns and the later ones are skipped.
        Dim st As Integer
        Dim st0 As Integer
        Dim st1 As Integer
        Dim st2 As Integer
        Dim st4 As Integer
        Dim st5 As Integer
        Dim s0, s1, s2 As Integer
        Dim f3_0, st1_0, st2_0, st3_0 As Integer
        Dim z1, z2, z3, z4, z5 As Integer
        If (n = 2) Then
            ' Each vPozicIgrok24 row supplies the key w0 (column 0) and three values m0, m1, m2
            ' (columns 1, 4, 5) that must all fail the check. It also supplies v0 and v1 (columns
            ' 2, 3), which column 3 of later rows must differ from. A count of 0 skips the loop
            ' entirely.
            For numLine = 0 To myGlobalData.vNumPozicIgrok24 - 1
                m0 = myGlobalData.vPozicIgrok24(numLine, 1)
                m1 = myGlobalData.vPozicIgrok24(numLine, 4)
                m2 = myGlobalData.vPozicIgrok24(numLine, 5)
                v0 = myGlobalData.vPozicIgrok24(numLine, 2)
                v1 = myGlobalData.vPozicIgrok24(numLine, 3)
                w0 = myGlobalData.vPozicIgrok24(numLine, 0)
                ' VB And does not short-circuit, so all three calls run even when an earlier one
                ' already returns True.
                If (Not (myGlobalData.f2.fAdvantage_loss(m0)) And Not (myGlobalData.f2.fAdvantage_loss(m1)) And Not (myGlobalData.f2.fAdvantage_loss(m2))) Then
                    ' First row A in vPozicIgrok15: column 0 must equal w0. Its columns 1 and 2
                    ' (f2_0, f2_1) are kept for the final tie-back, and its columns 6 and 7 must
                    ' fail the check.
                    For numLine1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        m = myGlobalData.vPozicIgrok15(numLine1, 0)
                        If (m = w0) Then
                            f1_0 = myGlobalData.vPozicIgrok15(numLine1, 0)
                            f2_0 = myGlobalData.vPozicIgrok15(numLine1, 1)
                            f2_1 = myGlobalData.vPozicIgrok15(numLine1, 2)
                            f4_0 = myGlobalData.vPozicIgrok15(numLine1, 6)
                            f5_0 = myGlobalData.vPozicIgrok15(numLine1, 7)
                            z1 = myGlobalData.vPozicIgrok15(numLine1, 3)
                            If ((Not (v0 = z1)) And (Not (v1 = z1)) And (Not (myGlobalData.f2.fAdvantage_loss(f4_0))) And (Not (myGlobalData.f2.fAdvantage_loss(f5_0)))) Then
                                ' Second row B is scanned over the same table from the start, so B
                                ' may come before A. Requiring z2 <> z1 keeps B from being A
                                ' itself, and it also rejects any other row with A's key and A's
                                ' column 3.
                                For numLine2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                    m = myGlobalData.vPozicIgrok15(numLine2, 0)
                                    If (m = w0) Then
                                        g1_0 = myGlobalData.vPozicIgrok15(numLine2, 0)
                                        g2_0 = myGlobalData.vPozicIgrok15(numLine2, 1)
                                        g2_1 = myGlobalData.vPozicIgrok15(numLine2, 2)
                                        g4_0 = myGlobalData.vPozicIgrok15(numLine2, 6)
                                        g5_0 = myGlobalData.vPozicIgrok15(numLine2, 7)
                                        z2 = myGlobalData.vPozicIgrok15(numLine2, 3)
                                        If ((Not (v0 = z2)) And (Not (v1 = z2)) And (Not (z1 = z2)) And (Not (myGlobalData.f2.fAdvantage_loss(g4_0))) And (Not (myGlobalData.f2.fAdvantage_loss(g5_0)))) Then
                                            ' Third row C: its column 0 must equal B's column 1 or
                                            ' 2, and its column 3 must differ from B's.
                                            For numLine3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                m = myGlobalData.vPozicIgrok15(numLine3, 0)
                                                If (m = g2_0 Or m = g2_1) Then
                                                    st0 = myGlobalData.vPozicIgrok15(numLine3, 0)
                                                    st1 = myGlobalData.vPozicIgrok15(numLine3, 1)
                                                    st2 = myGlobalData.vPozicIgrok15(numLine3, 2)
                                                    st4 = myGlobalData.vPozicIgrok15(numLine3, 6)
                                                    st5 = myGlobalData.vPozicIgrok15(numLine3, 7)
                                                    z3 = myGlobalData.vPozicIgrok15(numLine3, 3)
                                                    If (z2 <> z3) Then
                                                        st = 0
                                                        ' f3_0 becomes B's other column. Example: g2_0 = 8
                                                        ' and g2_1 = 3 with m = 3 fails the first test and
                                                        ' gives f3_0 = 8 on the second. If both columns are
                                                        ' equal, the first line fires and the second is
                                                        ' skipped. These tests read m before the loop below
                                                        ' reassigns it, so they must stay ahead of that
                                                        ' loop.
                                                        If (st = 0) Then If (m = g2_0) Then f3_0 = g2_1 : st = 1
                                                        If (st = 0) Then If (m = g2_1) Then f3_0 = g2_0 : st = 1
                                                        If (st = 1) Then
                                                            If (Not (myGlobalData.f2.fAdvantage_loss(f3_0))) Then
                                                                ' Fourth row D in vPozicIgrok27: column 0 must equal
                                                                ' C's column 1 or 2. No column-3 test applies at
                                                                ' this level.
                                                                For numLine100 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                    m = myGlobalData.vPozicIgrok27(numLine100, 0)
                                                                    If (m = st1 Or m = st2) Then
                                                                        s0 = myGlobalData.vPozicIgrok27(numLine100, 0)
                                                                        s1 = myGlobalData.vPozicIgrok27(numLine100, 1)
                                                                        s2 = myGlobalData.vPozicIgrok27(numLine100, 2)
                                                                        z4 = myGlobalData.vPozicIgrok27(numLine100, 3)
                                                                        z5 = myGlobalData.vPozicIgrok27(numLine100, 4)
                                                                        If (True) Then
                                                                            st = 0
                                                                            ' st1_0 is C's other column, picked the same way as
                                                                            ' f3_0. It has to pass the check before D's columns
                                                                            ' are compared with A's.
                                                                            If (st = 0) Then If (m = st1) Then st1_0 = st2 : st = 1
                                                                            If (st = 0) Then If (m = st2) Then st1_0 = st1 : st = 1
                                                                            If (st = 1) Then
                                                                                If (Not (myGlobalData.f2.fAdvantage_loss(st1_0))) Then
                                                                                    st = 0
                                                                                    ' Ties D back to A. The first pairing found, in the
                                                                                    ' order s1=f2_0, s2=f2_0, s1=f2_1, s2=f2_1, sets
                                                                                    ' st2_0 to D's unmatched column and st3_0 to A's
                                                                                    ' unmatched column. Example: s1 = 7, s2 = 9, f2_0 =
                                                                                    ' 9, f2_1 = 4 fails the first test and passes the
                                                                                    ' second, giving st2_0 = 7 and st3_0 = 4. With no
                                                                                    ' shared value st stays 0 and D is rejected.
                                                                                    If (st = 0) Then If (s1 = f2_0) Then st2_0 = s2 : st3_0 = f2_1 : st = 1
                                                                                    If (st = 0) Then If (s2 = f2_0) Then st2_0 = s1 : st3_0 = f2_1 : st = 1
                                                                                    If (st = 0) Then If (s1 = f2_1) Then st2_0 = s2 : st3_0 = f2_0 : st = 1
                                                                                    If (st = 0) Then If (s2 = f2_1) Then st2_0 = s1 : st3_0 = f2_0 : st = 1
                                                                                    If (st = 1) Then
                                                                                        ' Both leftover columns must fail the check before
                                                                                        ' the chain counts as found.
                                                                                        If (Not (myGlobalData.f2.fAdvantage_loss(st2_0)) And Not (myGlobalData.f2.fAdvantage_loss(st3_0))) Then
                                                                                            ' The stored result is the outer key w0, not a value
                                                                                            ' from any inner row. Exit Sub leaves all five loops
                                                                                            ' at once, so later rows are never examined.
                                                                                            myGlobalData.vPozicIgrok = w0
                                                                                            vFlag3 = 1 : Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next
        End If
        ' Mirrors the n = 2 branch over the vPozicProtivnik tables, using the same column layout
        ' and tie-back logic. Every check calls fAdvantage_prize_4Z in place of fAdvantage_loss.
        If (n = 1) Then
            For numLine = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                m0 = myGlobalData.vPozicProtivnik24(numLine, 1)
                m1 = myGlobalData.vPozicProtivnik24(numLine, 4)
                m2 = myGlobalData.vPozicProtivnik24(numLine, 5)
                v0 = myGlobalData.vPozicProtivnik24(numLine, 2)
                v1 = myGlobalData.vPozicProtivnik24(numLine, 3)
                w0 = myGlobalData.vPozicProtivnik24(numLine, 0)
                If (Not (myGlobalData.f2.fAdvantage_prize_4Z(m0)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(m1)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(m2))) Then
                    For numLine1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        m = myGlobalData.vPozicProtivnik15(numLine1, 0)
                        If (m = w0) Then
                            f1_0 = myGlobalData.vPozicProtivnik15(numLine1, 0)
                            f2_0 = myGlobalData.vPozicProtivnik15(numLine1, 1)
                            f2_1 = myGlobalData.vPozicProtivnik15(numLine1, 2)
                            f4_0 = myGlobalData.vPozicProtivnik15(numLine1, 6)
                            f5_0 = myGlobalData.vPozicProtivnik15(numLine1, 7)
                            z1 = myGlobalData.vPozicProtivnik15(numLine1, 3)
                            If ((Not (v0 = z1)) And (Not (v1 = z1)) And (Not (myGlobalData.f2.fAdvantage_prize_4Z(f4_0))) And (Not (myGlobalData.f2.fAdvantage_prize_4Z(f5_0)))) Then
                                For numLine2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                    m = myGlobalData.vPozicProtivnik15(numLine2, 0)
                                    If (m = w0) Then
                                        g1_0 = myGlobalData.vPozicProtivnik15(numLine2, 0)
                                        g2_0 = myGlobalData.vPozicProtivnik15(numLine2, 1)
                                        g2_1 = myGlobalData.vPozicProtivnik15(numLine2, 2)
                                        g4_0 = myGlobalData.vPozicProtivnik15(numLine2, 6)
                                        g5_0 = myGlobalData.vPozicProtivnik15(numLine2, 7)
                                        z2 = myGlobalData.vPozicProtivnik15(numLine2, 3)
                                        ' As above, z2 <> z1 keeps the second row distinct from
                                        ' the first, and neither may share column 3 with v0 or v1.
                                        If ((Not (v0 = z2)) And (Not (v1 = z2)) And (Not (z1 = z2)) And (Not (myGlobalData.f2.fAdvantage_prize_4Z(g4_0))) And (Not (myGlobalData.f2.fAdvantage_prize_4Z(g5_0)))) Then
                                            For numLine3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                m = myGlobalData.vPozicProtivnik15(numLine3, 0)
                                                If (m = g2_0 Or m = g2_1) Then
                                                    st0 = myGlobalData.vPozicProtivnik15(numLine3, 0)
                                                    st1 = myGlobalData.vPozicProtivnik15(numLine3, 1)
                                                    st2 = myGlobalData.vPozicProtivnik15(numLine3, 2)
                                                    st4 = myGlobalData.vPozicProtivnik15(numLine3, 6)
                                                    st5 = myGlobalData.vPozicProtivnik15(numLine3, 7)
                                                    z3 = myGlobalData.vPozicProtivnik15(numLine3, 3)
                                                    If (z2 <> z3) Then
                                                        st = 0
                                                        ' Same partner selection as in the n = 2 branch. It
                                                        ' must run before the numLine100 loop overwrites m.
                                                        If (st = 0) Then If (m = g2_0) Then f3_0 = g2_1 : st = 1
                                                        If (st = 0) Then If (m = g2_1) Then f3_0 = g2_0 : st = 1
                                                        If (st = 1) Then
                                                            If (Not (myGlobalData.f2.fAdvantage_prize_4Z(f3_0))) Then
                                                                For numLine100 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                    m = myGlobalData.vPozicProtivnik27(numLine100, 0)
                                                                    If (m = st1 Or m = st2) Then
                                                                        s0 = myGlobalData.vPozicProtivnik27(numLine100, 0)
                                                                        s1 = myGlobalData.vPozicProtivnik27(numLine100, 1)
                                                                        s2 = myGlobalData.vPozicProtivnik27(numLine100, 2)
                                                                        z4 = myGlobalData.vPozicProtivnik27(numLine100, 3)
                                                                        z5 = myGlobalData.vPozicProtivnik27(numLine100, 4)
                                                                        If (True) Then
                                                                            st = 0
                                                                            If (st = 0) Then If (m = st1) Then st1_0 = st2 : st = 1
                                                                            If (st = 0) Then If (m = st2) Then st1_0 = st1 : st = 1
                                                                            If (st = 1) Then
                                                                                If (Not (myGlobalData.f2.fAdvantage_prize_4Z(st1_0))) Then
                                                                                    st = 0
                                                                                    ' Same four-way tie-back order, and the order
                                                                                    ' decides the outcome when D and A share both
                                                                                    ' values. Example: s1 = 5, s2 = 6, f2_0 = 5, f2_1 =
                                                                                    ' 6 stops at the first test, giving st2_0 = 6 and
                                                                                    ' st3_0 = 6.
                                                                                    If (st = 0) Then If (s1 = f2_0) Then st2_0 = s2 : st3_0 = f2_1 : st = 1
                                                                                    If (st = 0) Then If (s2 = f2_0) Then st2_0 = s1 : st3_0 = f2_1 : st = 1
                                                                                    If (st = 0) Then If (s1 = f2_1) Then st2_0 = s2 : st3_0 = f2_0 : st = 1
                                                                                    If (st = 0) Then If (s2 = f2_1) Then st2_0 = s1 : st3_0 = f2_0 : st = 1
                                                                                    If (st = 1) Then
                                                                                        If (Not (myGlobalData.f2.fAdvantage_prize_4Z(st2_0)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(st3_0))) Then
                                                                                            ' The key from vPozicProtivnik24 is written into
                                                                                            ' vPozicIgrok, the same field the n = 2 branch uses.
                                                                                            myGlobalData.vPozicIgrok = w0
                                                                                            vFlag3 = 1 : Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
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
    ''' <summary>
    ''' Takes no argument and runs one search. It looks for a vPozicProtivnik24 key w0 that also
    ''' heads a vPozicIgrok15 row passing four fNotToLoseAdvantage checks. Around that key the
    ''' vPozicProtivnik tables must form a chain R, S, T, U whose tested columns are all distinct
    ''' from one another and from v0 and v1.
    ''' </summary>
    Private Sub f3_2_2Z_Overlapping()
        Dim numLine, numLine1, numLine2, numLine3, numLine4, numLine5 As Integer
        Dim k0 As Integer
        Dim m0, m1, m2 As Integer
        Dim v0, v1, w0 As Integer
        Dim k1, k2, k3, k4, k5, z0 As Integer
        Dim r0, r1, r2, r3, r4, r5 As Integer
        Dim s1, s2, s3, s4, s5 As Integer
        Dim t0, t1, t2, t3, t4, t5 As Integer
        Dim u0, u1, u2, u3, u4, u5 As Integer
        ' Columns 2 and 3 give v0 and v1, which every later distinctness test excludes.
        For numLine = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            m0 = myGlobalData.vPozicProtivnik24(numLine, 1)
            m1 = myGlobalData.vPozicProtivnik24(numLine, 4)
            m2 = myGlobalData.vPozicProtivnik24(numLine, 5)
            v0 = myGlobalData.vPozicProtivnik24(numLine, 2)
            v1 = myGlobalData.vPozicProtivnik24(numLine, 3)
            w0 = myGlobalData.vPozicProtivnik24(numLine, 0)
            For numLine1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                k0 = myGlobalData.vPozicIgrok15(numLine1, 0)
                If (k0 = w0) Then
                    k1 = myGlobalData.vPozicIgrok15(numLine1, 0)
                    k2 = myGlobalData.vPozicIgrok15(numLine1, 1)
                    k3 = myGlobalData.vPozicIgrok15(numLine1, 2)
                    k4 = myGlobalData.vPozicIgrok15(numLine1, 6)
                    k5 = myGlobalData.vPozicIgrok15(numLine1, 7)
                    z0 = myGlobalData.vPozicIgrok15(numLine1, 3)
                    ' Columns 1, 2, 6 and 7 of the matching vPozicIgrok15 row must each make
                    ' fNotToLoseAdvantage return True with the fixed arguments -1, -1, 1. With the
                    ' non-short-circuit And, all four calls run.
                    If (myGlobalData.f2.fNotToLoseAdvantage(k2, -1, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(k3, -1, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(k4, -1, -1, 1) And myGlobalData.f2.fNotToLoseAdvantage(k5, -1, -1, 1)) Then
                        ' R is a vPozicProtivnik15 row keyed by w0 whose column 3 (r0) differs
                        ' from v0 and v1. Its columns 1 and 2 (r2, r3) are the keys that lead to
                        ' T.
                        For numLine2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            k0 = myGlobalData.vPozicProtivnik15(numLine2, 0)
                            If (k0 = w0) Then
                                r1 = myGlobalData.vPozicProtivnik15(numLine2, 0)
                                r2 = myGlobalData.vPozicProtivnik15(numLine2, 1)
                                r3 = myGlobalData.vPozicProtivnik15(numLine2, 2)
                                r4 = myGlobalData.vPozicProtivnik15(numLine2, 6)
                                r5 = myGlobalData.vPozicProtivnik15(numLine2, 7)
                                r0 = myGlobalData.vPozicProtivnik15(numLine2, 3)
                                If ((r0 <> v0) And (r0 <> v1)) Then
                                    ' S is a vPozicProtivnik31 row keyed by w0. Only its column 4
                                    ' (s5) is tested, and it must differ from r0, v0 and v1.
                                    For numLine3 = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                                        k0 = myGlobalData.vPozicProtivnik31(numLine3, 0)
                                        If (k0 = w0) Then
                                            s1 = myGlobalData.vPozicProtivnik31(numLine3, 0)
                                            s2 = myGlobalData.vPozicProtivnik31(numLine3, 1)
                                            s3 = myGlobalData.vPozicProtivnik31(numLine3, 2)
                                            s4 = myGlobalData.vPozicProtivnik31(numLine3, 3)
                                            s5 = myGlobalData.vPozicProtivnik31(numLine3, 4)
                                            If ((s5 <> r0) And (s5 <> v0) And (s5 <> v1)) Then
                                                ' T is a vPozicProtivnik15 row whose key is r2 or r3
                                                ' and whose column 3 differs from all four values
                                                ' gathered so far.
                                                For numLine4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                    k0 = myGlobalData.vPozicProtivnik15(numLine4, 0)
                                                    If ((k0 = r2) Or (k0 = r3)) Then
                                                        t1 = myGlobalData.vPozicProtivnik15(numLine4, 0)
                                                        t2 = myGlobalData.vPozicProtivnik15(numLine4, 1)
                                                        t3 = myGlobalData.vPozicProtivnik15(numLine4, 2)
                                                        t4 = myGlobalData.vPozicProtivnik15(numLine4, 6)
                                                        t5 = myGlobalData.vPozicProtivnik15(numLine4, 7)
                                                        t0 = myGlobalData.vPozicProtivnik15(numLine4, 3)
                                                        If ((v0 <> t0) And (v1 <> t0) And (r0 <> t0) And (s5 <> t0)) Then
                                                            ' U shares T's key (t1 is T's column 0). Since u0
                                                            ' must differ from t0, U is never T itself, so the
                                                            ' chain needs two rows with that key and different
                                                            ' column 3. Example: v0=1, v1=2, r0=3, s5=4, t0=5
                                                            ' accepts u0=6 but rejects any u0 from 1 to 5.
                                                            For numLine5 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                k0 = myGlobalData.vPozicProtivnik15(numLine5, 0)
                                                                If (k0 = t1) Then
                                                                    u1 = myGlobalData.vPozicProtivnik15(numLine5, 0)
                                                                    u2 = myGlobalData.vPozicProtivnik15(numLine5, 1)
                                                                    u3 = myGlobalData.vPozicProtivnik15(numLine5, 2)
                                                                    u4 = myGlobalData.vPozicProtivnik15(numLine5, 6)
                                                                    u5 = myGlobalData.vPozicProtivnik15(numLine5, 7)
                                                                    u0 = myGlobalData.vPozicProtivnik15(numLine5, 3)
                                                                    If ((Not (v0 = u0)) And (Not (v1 = u0)) And (Not (r0 = u0)) And (Not (t0 = u0)) And (Not (s5 = u0))) Then
                                                                        ' Stores the vPozicProtivnik24 key w0 in vPozicIgrok
                                                                        ' and stops at the first complete chain.
                                                                        myGlobalData.vPozicIgrok = w0
                                                                        vFlag3 = 1 : Exit Sub
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Finds a vPozicProtivnik20 key f4_0 that heads a vPozicProtivnik15 row whose column 3 lies
    ''' outside the outer row's columns 3 to 5. That same row's column 1 or 2 must also be the key
    ''' of some vPozicIgrok24 row. Any vPozicIgrok24 row keyed that way completes the match.
    ''' </summary>
    Private Sub f4Z_2_Overlapping_2()
        Dim numLine, numLine1, numLine2 As Integer
        Dim f4_0 As Integer
        Dim f4_1 As Integer
        Dim f4_3 As Integer
        Dim f4_4 As Integer
        Dim f4_5 As Integer
        Dim m As Integer
        Dim m0, m1, m2, m4, m5, m6 As Integer
        Dim t0, t1, t2, t3, t4 As Integer
        ' Columns 3, 4 and 5 of the vPozicProtivnik20 row form the exclusion set for the matched
        ' row's column 3.
        For numLine = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            f4_0 = myGlobalData.vPozicProtivnik20(numLine, 0)
            f4_1 = myGlobalData.vPozicProtivnik20(numLine, 1)
            f4_3 = myGlobalData.vPozicProtivnik20(numLine, 3)
            f4_4 = myGlobalData.vPozicProtivnik20(numLine, 4)
            f4_5 = myGlobalData.vPozicProtivnik20(numLine, 5)
            For numLine1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                m = myGlobalData.vPozicProtivnik15(numLine1, 0)
                If (m = f4_0) Then
                    t0 = myGlobalData.vPozicProtivnik15(numLine1, 0)
                    t1 = myGlobalData.vPozicProtivnik15(numLine1, 1)
                    t2 = myGlobalData.vPozicProtivnik15(numLine1, 2)
                    t3 = myGlobalData.vPozicProtivnik15(numLine1, 6)
                    t4 = myGlobalData.vPozicProtivnik15(numLine1, 7)
                    m0 = myGlobalData.vPozicProtivnik15(numLine1, 3)
                    ' Example: f4_3 = 2, f4_4 = 5, f4_5 = 9 rejects m0 = 5 and accepts m0 = 7.
                    If ((Not (m0 = f4_3)) And (Not (m0 = f4_4)) And (Not (m0 = f4_5))) Then
                        For numLine2 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            m = myGlobalData.vPozicIgrok24(numLine2, 0)
                            If (m = t1 Or m = t2) Then
                                ' m0 is reassigned here from vPozicIgrok24. The column-3 test
                                ' above has already run for this row, so it must stay ahead of
                                ' this loop, and the next vPozicProtivnik15 row reloads m0 before
                                ' its own test.
                                m0 = myGlobalData.vPozicIgrok24(numLine2, 1)
                                m1 = myGlobalData.vPozicIgrok24(numLine2, 4)
                                m2 = myGlobalData.vPozicIgrok24(numLine2, 5)
                                m4 = myGlobalData.vPozicIgrok24(numLine2, 2)
                                m5 = myGlobalData.vPozicIgrok24(numLine2, 3)
                                m6 = myGlobalData.vPozicIgrok24(numLine2, 0)
                                If (True) Then
                                    ' The result is the vPozicProtivnik20 key f4_0, written to
                                    ' vPozicIgrok as in the other subs and followed by an
                                    ' immediate exit.
                                    myGlobalData.vPozicIgrok = f4_0
                                    vFlag3 = 1 : Exit Sub
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub
End Class
