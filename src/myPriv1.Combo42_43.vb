' Two search routines pick a value for vPozicIgrok by chaining rows of shared two-dimensional
' tables, where values in column 0 of one table are matched against values carried from the row
' before. Argument n chooses the set: 2 walks the vPozicIgrok tables and 1 walks the
' vPozicProtivnik tables with a different f2 predicate; any other n does nothing. fCombo43 starts
' from a four-value row of table 13, drops one value per level through tables 24, 20 and 20 again,
' then checks the last value against table 15, with a relaxed second pass. fCombo42 starts from a
' three-value row of table 27 and goes on through tables 24, 15 and 24. Both report a hit only by
' writing vPozicIgrok and setting vFlag3 to 1 before returning, and neither clears them on a miss.
Partial Public Class myPriv1

    ''' <summary>
    ''' Searches in two passes over the same nested loops. In the first pass (m0 = 0) a candidate
    ''' needs a matching table 15 row for the last leftover value. In the second pass (m0 = 1) that
    ''' check is skipped. Loops read rows 0 to the vNum count minus 1, so each count must not exceed
    ''' its table's first dimension.
    ''' </summary>
    Private Sub fCombo43(ByVal n As Integer)
        Dim i1, i2, i3, i4, i5 As Integer
        Dim k1, k2, k3, k4, k5, k6 As Integer
        Dim j1, j2, j3, j4, j5 As Integer
        Dim m1, m2, m3, m4, m5, m6, m7, m8, m9 As Integer
        Dim d1, d2, d3, d4, e2, f1, f3 As Integer
        Dim m, m0, mb, mc, f As Integer
        ' Player branch: the vPozicIgrok tables are filtered with f2.fAdvantage_loss, and a value
        ' passes when that call returns False.
        If n = 2 Then
            m0 = 0
Line1:
            ' Columns 0, 3, 4 and 5 of a table 13 row give the four values that later levels pick
            ' from one by one. Columns 8 and 9 only gate the row.
            For i1 = 0 To vNumPozicIgrok13 - 1
                k1 = vPozicIgrok13(i1, 0)
                j1 = vPozicIgrok13(i1, 3)
                j2 = vPozicIgrok13(i1, 4)
                j3 = vPozicIgrok13(i1, 5)
                d1 = vPozicIgrok13(i1, 8)
                f1 = vPozicIgrok13(i1, 9)
                ' VB's And does not short-circuit, so both f2 calls run even when the first one
                ' already rejects the row.
                If (Not f2.fAdvantage_loss(d1)) And (Not f2.fAdvantage_loss(f1)) Then
                    For i2 = 0 To vNumPozicIgrok24 - 1
                        k2 = vPozicIgrok24(i2, 0)
                        ' Only table 24 rows whose column 0 equals one of the four carried values
                        ' go on. When several of the four are equal, one row matches that shared
                        ' value only once.
                        Select Case k2
                            Case k1, j1, j2, j3
                                m1 = vPozicIgrok24(i2, 1)
                                d2 = vPozicIgrok24(i2, 4)
                                e2 = vPozicIgrok24(i2, 5)
                                j4 = vPozicIgrok24(i2, 2)
                                m3 = vPozicIgrok24(i2, 3)
                                m6 = vPozicIgrok24(i2, 0)
                                ' Only columns 1, 4 and 5 decide whether this table 24 row is
                                ' accepted. Columns 2, 3 and 0 are copied into j4, m3 and m6,
                                ' which the search does not test.
                                If (Not f2.fAdvantage_loss(m1)) And (Not f2.fAdvantage_loss(d2)) And (Not f2.fAdvantage_loss(e2)) Then
                                    ' m marks that the leftover values were chosen. Example: with
                                    ' k1=10, j1=11, j2=12, j3=13 and k2=12, the third test runs
                                    ' and gives k3=10, j5=11, m4=13. If two of the four are equal,
                                    ' the first test in this order wins.
                                    m = 0
                                    If m = 0 Then
                                        If k2 = k1 Then
                                            k3 = j1 : j5 = j2 : m4 = j3
                                            m = 1
                                        End If
                                    End If
                                    If m = 0 Then
                                        If k2 = j1 Then
                                            k3 = k1 : j5 = j2 : m4 = j3
                                            m = 1
                                        End If
                                    End If
                                    If m = 0 Then
                                        If k2 = j2 Then
                                            k3 = k1 : j5 = j1 : m4 = j3
                                            m = 1
                                        End If
                                    End If
                                    If m = 0 Then
                                        If k2 = j3 Then
                                            k3 = k1 : j5 = j1 : m4 = j2
                                            m = 1
                                        End If
                                    End If
                                    ' The Case above guaranteed that k2 equals one of the four
                                    ' values, so one test always sets m and this branch always
                                    ' runs.
                                    If m = 1 Then
                                        ' Second level: rows of table 20 whose column 0 matches
                                        ' one of the three leftovers, gated only by column 1.
                                        For i3 = 0 To vNumPozicIgrok20 - 1
                                            ' k2 is a shared scratch variable that every loop
                                            ' overwrites. Each loop reloads it at the top of its
                                            ' iteration and does not read it again after an inner
                                            ' loop ends, so the outer levels keep matching
                                            ' correctly.
                                            k2 = vPozicIgrok20(i3, 0)
                                            Select Case k2
                                                Case k3, j5, m4
                                                    m2 = vPozicIgrok20(i3, 1)
                                                    If Not f2.fAdvantage_loss(m2) Then
                                                        ' Same elimination as above, one level down.
                                                        ' Continuing the example (10, 11, 13 left) with
                                                        ' k2=11, the second test gives k4=10 and m5=13.
                                                        mb = 0
                                                        If mb = 0 Then
                                                            If k2 = k3 Then
                                                                k4 = j5 : m5 = m4
                                                                mb = 1
                                                            End If
                                                        End If
                                                        If mb = 0 Then
                                                            If k2 = j5 Then
                                                                k4 = k3 : m5 = m4
                                                                mb = 1
                                                            End If
                                                        End If
                                                        If mb = 0 Then
                                                            If k2 = m4 Then
                                                                k4 = k3 : m5 = j5
                                                                mb = 1
                                                            End If
                                                        End If
                                                        If mb = 1 Then
                                                            ' Third level scans table 20 again, now for rows
                                                            ' matching either of the two leftovers. That can be
                                                            ' a different row of the same table than the one
                                                            ' matched at i3.
                                                            For i4 = 0 To vNumPozicIgrok20 - 1
                                                                k2 = vPozicIgrok20(i4, 0)
                                                                Select Case k2
                                                                    Case k4, m5
                                                                        ' k5 keeps the matched value, because it becomes the
                                                                        ' result and k2 is overwritten by the table 15 loop
                                                                        ' below.
                                                                        k5 = k2
                                                                        f = vPozicIgrok20(i4, 1)
                                                                        If Not f2.fAdvantage_loss(f) Then
                                                                            ' mc picks the one value that is still left. In the
                                                                            ' example, k2=13 makes d3=10, so the four values 12,
                                                                            ' 11, 13, 10 have each been used once.
                                                                            mc = 0
                                                                            If mc = 0 Then
                                                                                If k2 = k4 Then d3 = m5 : mc = 1
                                                                            End If
                                                                            If mc = 0 Then
                                                                                If k2 = m5 Then d3 = k4 : mc = 1
                                                                            End If
                                                                            If mc = 1 Then
                                                                                ' The final leftover d3 is itself tested with the
                                                                                ' same predicate before any result is accepted.
                                                                                If Not f2.fAdvantage_loss(d3) Then
                                                                                    ' Strict pass only. Some table 15 row must have
                                                                                    ' column 0 equal to d3 and pass columns 1, 2, 6 and
                                                                                    ' 7. If no such row exists, this candidate gives no
                                                                                    ' result in the first pass.
                                                                                    If m0 = 0 Then
                                                                                        For i5 = 0 To vNumPozicIgrok15 - 1
                                                                                            k2 = vPozicIgrok15(i5, 0)
                                                                                            If k2 = d3 Then
                                                                                                k6 = vPozicIgrok15(i5, 0)
                                                                                                d4 = vPozicIgrok15(i5, 1)
                                                                                                f3 = vPozicIgrok15(i5, 2)
                                                                                                m7 = vPozicIgrok15(i5, 6)
                                                                                                m8 = vPozicIgrok15(i5, 7)
                                                                                                m9 = vPozicIgrok15(i5, 3)
                                                                                                ' Columns 0 and 3 are copied into k6 and m9, but
                                                                                                ' only columns 1, 2, 6 and 7 take part in the test.
                                                                                                If (Not f2.fAdvantage_loss(d4)) And (Not f2.fAdvantage_loss(f3)) _
                                                                                                    And (Not f2.fAdvantage_loss(m7)) And (Not f2.fAdvantage_loss(m8)) Then
                                                                                                    ' The first full match wins. Exit Sub leaves every
                                                                                                    ' loop and also skips the second pass.
                                                                                                    vPozicIgrok = k5
                                                                                                    vFlag3 = 1 : Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        Next
                                                                                    End If
                                                                                    ' Relaxed pass: once d3 passes its own test, k5 is
                                                                                    ' accepted without looking in table 15. In the first
                                                                                    ' pass m0 is 0 here, so this line does nothing.
                                                                                    If m0 = 1 Then vPozicIgrok = k5 : vFlag3 = 1 : Exit Sub
                                                                                End If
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
                        End Select
                    Next
                End If
            Next
            ' Runs the loops a second time with m0 = 1. On that pass m0 is already 1, so the jump
            ' is not taken again. If both passes find nothing, the routine returns with
            ' vPozicIgrok and vFlag3 left as they were.
            If m0 = 0 Then m0 = 1 : GoTo Line1
        End If
        ' Opponent branch: the same two-pass chain over the vPozicProtivnik tables, with
        ' f2.fAdvantage_prize_4Z as the filter and the same column indexes.
        If n = 1 Then
            m0 = 0
Line2:
            For i1 = 0 To vNumPozicProtivnik13 - 1
                k1 = vPozicProtivnik13(i1, 0)
                j1 = vPozicProtivnik13(i1, 3)
                j2 = vPozicProtivnik13(i1, 4)
                j3 = vPozicProtivnik13(i1, 5)
                d1 = vPozicProtivnik13(i1, 8)
                f1 = vPozicProtivnik13(i1, 9)
                ' The gate is built exactly as in the n = 2 branch: a value passes when the
                ' predicate returns False.
                If (Not f2.fAdvantage_prize_4Z(d1)) And (Not f2.fAdvantage_prize_4Z(f1)) Then
                    For i2 = 0 To vNumPozicProtivnik24 - 1
                        k2 = vPozicProtivnik24(i2, 0)
                        Select Case k2
                            Case k1, j1, j2, j3
                                m1 = vPozicProtivnik24(i2, 1)
                                d2 = vPozicProtivnik24(i2, 4)
                                e2 = vPozicProtivnik24(i2, 5)
                                j4 = vPozicProtivnik24(i2, 2)
                                m3 = vPozicProtivnik24(i2, 3)
                                m6 = vPozicProtivnik24(i2, 0)
                                If (Not f2.fAdvantage_prize_4Z(m1)) And (Not f2.fAdvantage_prize_4Z(d2)) And (Not f2.fAdvantage_prize_4Z(e2)) Then
                                    m = 0
                                    If m = 0 Then
                                        If k2 = k1 Then
                                            k3 = j1 : j5 = j2 : m4 = j3
                                            m = 1
                                        End If
                                    End If
                                    If m = 0 Then
                                        If k2 = j1 Then
                                            k3 = k1 : j5 = j2 : m4 = j3
                                            m = 1
                                        End If
                                    End If
                                    If m = 0 Then
                                        If k2 = j2 Then
                                            k3 = k1 : j5 = j1 : m4 = j3
                                            m = 1
                                        End If
                                    End If
                                    If m = 0 Then
                                        If k2 = j3 Then
                                            k3 = k1 : j5 = j1 : m4 = j2
                                            m = 1
                                        End If
                                    End If
                                    If m = 1 Then
                                        For i3 = 0 To vNumPozicProtivnik20 - 1
                                            k2 = vPozicProtivnik20(i3, 0)
                                            Select Case k2
                                                Case k3, j5, m4
                                                    m2 = vPozicProtivnik20(i3, 1)
                                                    If Not f2.fAdvantage_prize_4Z(m2) Then
                                                        mb = 0
                                                        If mb = 0 Then
                                                            If k2 = k3 Then
                                                                k4 = j5 : m5 = m4
                                                                mb = 1
                                                            End If
                                                        End If
                                                        If mb = 0 Then
                                                            If k2 = j5 Then
                                                                k4 = k3 : m5 = m4
                                                                mb = 1
                                                            End If
                                                        End If
                                                        If mb = 0 Then
                                                            If k2 = m4 Then
                                                                k4 = k3 : m5 = j5
                                                                mb = 1
                                                            End If
                                                        End If
                                                        If mb = 1 Then
                                                            ' The third level again rescans table 20 for the two
                                                            ' leftovers, and d3 becomes the last unused value.
                                                            For i4 = 0 To vNumPozicProtivnik20 - 1
                                                                k2 = vPozicProtivnik20(i4, 0)
                                                                Select Case k2
                                                                    Case k4, m5
                                                                        k5 = k2
                                                                        f = vPozicProtivnik20(i4, 1)
                                                                        If Not f2.fAdvantage_prize_4Z(f) Then
                                                                            mc = 0
                                                                            If mc = 0 Then
                                                                                If k2 = k4 Then d3 = m5 : mc = 1
                                                                            End If
                                                                            If mc = 0 Then
                                                                                If k2 = m5 Then d3 = k4 : mc = 1
                                                                            End If
                                                                            If mc = 1 Then
                                                                                If Not f2.fAdvantage_prize_4Z(d3) Then
                                                                                    ' Strict pass: d3 must also have a table 15 row
                                                                                    ' whose columns 1, 2, 6 and 7 pass.
                                                                                    If m0 = 0 Then
                                                                                        For i5 = 0 To vNumPozicProtivnik15 - 1
                                                                                            k2 = vPozicProtivnik15(i5, 0)
                                                                                            If k2 = d3 Then
                                                                                                k6 = vPozicProtivnik15(i5, 0)
                                                                                                d4 = vPozicProtivnik15(i5, 1)
                                                                                                f3 = vPozicProtivnik15(i5, 2)
                                                                                                m7 = vPozicProtivnik15(i5, 6)
                                                                                                m8 = vPozicProtivnik15(i5, 7)
                                                                                                m9 = vPozicProtivnik15(i5, 3)
                                                                                                If (Not f2.fAdvantage_prize_4Z(d4)) And (Not f2.fAdvantage_prize_4Z(f3)) _
                                                                                                    And (Not f2.fAdvantage_prize_4Z(m7)) And (Not f2.fAdvantage_prize_4Z(m8)) Then
                                                                                                    ' The result is written to vPozicIgrok in this
                                                                                                    ' branch too, so the caller reads the same fields
                                                                                                    ' whatever n was.
                                                                                                    vPozicIgrok = k5
                                                                                                    vFlag3 = 1 : Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        Next
                                                                                    End If
                                                                                    If m0 = 1 Then vPozicIgrok = k5 : vFlag3 = 1 : Exit Sub
                                                                                End If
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
                        End Select
                    Next
                End If
            Next
            If m0 = 0 Then m0 = 1 : GoTo Line2
        End If
    End Sub

    ''' <summary>
    ''' Single-pass search. Every filter passed and a True from f2.fCourseIsResolved make k1 the
    ''' result. There is no relaxed retry, so on a miss the shared fields stay unchanged.
    ''' </summary>
    Private Sub fCombo42(ByVal n As Integer)
        Dim i1, i2, i3, i4 As Integer
        Dim j1, j2, j3, j4, j5, j6, j7, j8 As Integer
        Dim k1, k2, k3, k4 As Integer
        Dim m1, m2, m3, m4, m5, m6, m7, m8 As Integer
        Dim m9, m10, m11, m12, m13, m14, m15 As Integer
        Dim m, m0 As Integer
        ' Player branch: every filter calls f2.fNotToLoseAdvantage and needs it to return True.
        If n = 2 Then
            ' A table 27 row gives three values in columns 0 to 2 to match against, plus j4 and j5
            ' in columns 3 and 4, which are only compared against values found further down.
            For i1 = 0 To vNumPozicIgrok27 - 1
                j1 = vPozicIgrok27(i1, 0)
                j2 = vPozicIgrok27(i1, 1)
                j3 = vPozicIgrok27(i1, 2)
                j4 = vPozicIgrok27(i1, 3)
                j5 = vPozicIgrok27(i1, 4)
                For i2 = 0 To vNumPozicIgrok24 - 1
                    k1 = vPozicIgrok24(i2, 0)
                    ' Only table 24 rows whose column 0 equals one of the three values are
                    ' considered.
                    Select Case k1
                        Case j1, j2, j3
                            k2 = vPozicIgrok24(i2, 1)
                            j6 = vPozicIgrok24(i2, 4)
                            j7 = vPozicIgrok24(i2, 5)
                            j8 = vPozicIgrok24(i2, 2)
                            k3 = vPozicIgrok24(i2, 3)
                            k4 = vPozicIgrok24(i2, 0)
                            If (j4 <> j8) And (j4 <> k3) And (j5 <> j8) And (j5 <> k3) _
                                And f2.fNotToLoseAdvantage(k2, j8, -1, 2) And f2.fNotToLoseAdvantage(j6, j8, -1, 2) And f2.fNotToLoseAdvantage(j7, j8, -1, 2) Then
                                m = 0
                                ' m1 and m2 become the two values not matched here. Example: j1=4,
                                ' j2=7, j3=9 with k1=7 gives m1=4, m2=9.
                                If m = 0 Then
                                    If k1 = j1 Then m1 = j2 : m2 = j3 : m = 1
                                End If
                                If m = 0 Then
                                    If k1 = j2 Then m1 = j1 : m2 = j3 : m = 1
                                End If
                                If m = 0 Then
                                    If k1 = j3 Then m1 = j1 : m2 = j2 : m = 1
                                End If
                                ' The Case has already matched, so m is always 1 at this point.
                                If m = 1 Then
                                    For i3 = 0 To vNumPozicIgrok15 - 1
                                        k1 = vPozicIgrok15(i3, 0)
                                        Select Case k1
                                            Case m1, m2
                                                ' m3 first holds column 0, but the m0 choice below
                                                ' always replaces it with the other member of the
                                                ' pair before it is used.
                                                m3 = vPozicIgrok15(i3, 0)
                                                m4 = vPozicIgrok15(i3, 1)
                                                m5 = vPozicIgrok15(i3, 2)
                                                m6 = vPozicIgrok15(i3, 6)
                                                m7 = vPozicIgrok15(i3, 7)
                                                m8 = vPozicIgrok15(i3, 3)
                                                ' Column 3 (m8) must differ from j4 and j5. Columns
                                                ' 6 and 7 are checked with the -1, -1, 1 arguments.
                                                ' Columns 1 and 2 (m4, m5) become the two targets
                                                ' for the last level.
                                                If (j4 <> m8) And (j5 <> m8) _
                                                    And f2.fNotToLoseAdvantage(m6, -1, -1, 1) And f2.fNotToLoseAdvantage(m7, -1, -1, 1) Then
                                                    m0 = 0
                                                    If m0 = 0 Then
                                                        If k1 = m1 Then m3 = m2 : m0 = 1
                                                    End If
                                                    If m0 = 0 Then
                                                        If k1 = m2 Then m3 = m1 : m0 = 1
                                                    End If
                                                    If m0 = 1 Then
                                                        ' The unmatched value from table 27 is also required
                                                        ' to pass the predicate.
                                                        If f2.fNotToLoseAdvantage(m3, -1, -1, 1) Then
                                                            ' Third level: table 24 rows whose column 0 equals
                                                            ' m4 or m5. k1 ends up as the value that may be
                                                            ' returned.
                                                            For i4 = 0 To vNumPozicIgrok24 - 1
                                                                k1 = vPozicIgrok24(i4, 0)
                                                                Select Case k1
                                                                    Case m4, m5
                                                                        m9 = vPozicIgrok24(i4, 1)
                                                                        m10 = vPozicIgrok24(i4, 4)
                                                                        m11 = vPozicIgrok24(i4, 5)
                                                                        m12 = vPozicIgrok24(i4, 2)
                                                                        m13 = vPozicIgrok24(i4, 3)
                                                                        m14 = vPozicIgrok24(i4, 0)
                                                                        ' m3 must not appear in columns 1, 4 or 5, and m8
                                                                        ' must not appear in columns 2 or 3. Columns 1, 4
                                                                        ' and 5 are also checked together with column 2
                                                                        ' (m12).
                                                                        If (m3 <> m9) And (m3 <> m10) And (m3 <> m11) And (m8 <> m12) And (m8 <> m13) _
                                                                            And f2.fNotToLoseAdvantage(m9, m12, -1, 1) And f2.fNotToLoseAdvantage(m10, m12, -1, 1) And f2.fNotToLoseAdvantage(m11, m12, -1, 1) Then
                                                                            ' m15 is whichever of m4 and m5 was not matched, and
                                                                            ' it must pass the predicate as well.
                                                                            m0 = 0
                                                                            If m0 = 0 Then
                                                                                If k1 = m4 Then m15 = m5 : m0 = 1
                                                                            End If
                                                                            If m0 = 0 Then
                                                                                If k1 = m5 Then m15 = m4 : m0 = 1
                                                                            End If
                                                                            If m0 = 1 Then
                                                                                If f2.fNotToLoseAdvantage(m15, -1, -1, 1) Then
                                                                                    ' The empty Then branch rejects a row whose columns
                                                                                    ' 2 and 3 hold the same two values as j8 and k3, in
                                                                                    ' either order. Example: j8=5 and k3=8 reject m12=8
                                                                                    ' with m13=5, but accept m12=5 with m13=6.
                                                                                    If (m12 = j8 And m13 = k3) Or (m13 = j8 And m12 = k3) Then
                                                                                    Else
                                                                                        ' f2.fCourseIsResolved runs only after every other
                                                                                        ' filter has passed, and it gets the current k1 and
                                                                                        ' n. The first True ends the search.
                                                                                        If f2.fCourseIsResolved(k1, n) Then vPozicIgrok = k1 : vFlag3 = 1 : Exit Sub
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
                Next
            Next
        End If
        ' Opponent branch: the same chain over the vPozicProtivnik tables. Each
        ' fNotToLoseAdvantage test becomes a test that f2.fAdvantage_prize returns False, with the
        ' same arguments.
        If n = 1 Then
            For i1 = 0 To vNumPozicProtivnik27 - 1
                j1 = vPozicProtivnik27(i1, 0)
                j2 = vPozicProtivnik27(i1, 1)
                j3 = vPozicProtivnik27(i1, 2)
                j4 = vPozicProtivnik27(i1, 3)
                j5 = vPozicProtivnik27(i1, 4)
                For i2 = 0 To vNumPozicProtivnik24 - 1
                    k1 = vPozicProtivnik24(i2, 0)
                    Select Case k1
                        Case j1, j2, j3
                            k2 = vPozicProtivnik24(i2, 1)
                            j6 = vPozicProtivnik24(i2, 4)
                            j7 = vPozicProtivnik24(i2, 5)
                            j8 = vPozicProtivnik24(i2, 2)
                            k3 = vPozicProtivnik24(i2, 3)
                            k4 = vPozicProtivnik24(i2, 0)
                            If (j4 <> j8) And (j4 <> k3) And (j5 <> j8) And (j5 <> k3) _
                                And (Not f2.fAdvantage_prize(k2, j8, -1, 2)) And (Not f2.fAdvantage_prize(j6, j8, -1, 2)) And (Not f2.fAdvantage_prize(j7, j8, -1, 2)) Then
                                m = 0
                                If m = 0 Then
                                    If k1 = j1 Then m1 = j2 : m2 = j3 : m = 1
                                End If
                                If m = 0 Then
                                    If k1 = j2 Then m1 = j1 : m2 = j3 : m = 1
                                End If
                                If m = 0 Then
                                    If k1 = j3 Then m1 = j1 : m2 = j2 : m = 1
                                End If
                                If m = 1 Then
                                    For i3 = 0 To vNumPozicProtivnik15 - 1
                                        k1 = vPozicProtivnik15(i3, 0)
                                        Select Case k1
                                            Case m1, m2
                                                m3 = vPozicProtivnik15(i3, 0)
                                                m4 = vPozicProtivnik15(i3, 1)
                                                m5 = vPozicProtivnik15(i3, 2)
                                                m6 = vPozicProtivnik15(i3, 6)
                                                m7 = vPozicProtivnik15(i3, 7)
                                                m8 = vPozicProtivnik15(i3, 3)
                                                If (j4 <> m8) And (j5 <> m8) _
                                                    And (Not f2.fAdvantage_prize(m6, -1, -1, 1)) And (Not f2.fAdvantage_prize(m7, -1, -1, 1)) Then
                                                    m0 = 0
                                                    If m0 = 0 Then
                                                        If k1 = m1 Then m3 = m2 : m0 = 1
                                                    End If
                                                    If m0 = 0 Then
                                                        If k1 = m2 Then m3 = m1 : m0 = 1
                                                    End If
                                                    If m0 = 1 Then
                                                        If Not f2.fAdvantage_prize(m3, -1, -1, 1) Then
                                                            For i4 = 0 To vNumPozicProtivnik24 - 1
                                                                k1 = vPozicProtivnik24(i4, 0)
                                                                Select Case k1
                                                                    Case m4, m5
                                                                        m9 = vPozicProtivnik24(i4, 1)
                                                                        m10 = vPozicProtivnik24(i4, 4)
                                                                        m11 = vPozicProtivnik24(i4, 5)
                                                                        m12 = vPozicProtivnik24(i4, 2)
                                                                        m13 = vPozicProtivnik24(i4, 3)
                                                                        m14 = vPozicProtivnik24(i4, 0)
                                                                        If (m3 <> m9) And (m3 <> m10) And (m3 <> m11) And (m8 <> m12) And (m8 <> m13) _
                                                                            And (Not f2.fAdvantage_prize(m9, m12, -1, 1)) And (Not f2.fAdvantage_prize(m10, m12, -1, 1)) And (Not f2.fAdvantage_prize(m11, m12, -1, 1)) Then
                                                                            m0 = 0
                                                                            If m0 = 0 Then
                                                                                If k1 = m4 Then m15 = m5 : m0 = 1
                                                                            End If
                                                                            If m0 = 0 Then
                                                                                If k1 = m5 Then m15 = m4 : m0 = 1
                                                                            End If
                                                                            If m0 = 1 Then
                                                                                If Not f2.fAdvantage_prize(m15, -1, -1, 1) Then
                                                                                    ' A row repeating the (j8, k3) pair in either order
                                                                                    ' is skipped, as in the player branch.
                                                                                    If (m12 = j8 And m13 = k3) Or (m13 = j8 And m12 = k3) Then
                                                                                    Else
                                                                                        ' n is passed on unchanged, so f2.fCourseIsResolved
                                                                                        ' sees 1 here, and a hit is still stored in
                                                                                        ' vPozicIgrok.
                                                                                        If f2.fCourseIsResolved(k1, n) Then vPozicIgrok = k1 : vFlag3 = 1 : Exit Sub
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
                Next
            Next
        End If
    End Sub

End Class
