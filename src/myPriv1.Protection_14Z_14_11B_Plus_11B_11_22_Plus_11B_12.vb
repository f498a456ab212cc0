' Searches class-level tables for a value from column 0 of vPozicProtivnik20 that can be linked,
' row by row, through vPozicProtivnik30, 13, 12, 15, 27 and 24. On the first match it stores that
' value in vPozicIgrok and sets vFlag3 to 1. Most nested scans keep rows whose column 0 equals a
' value picked from an earlier matched row, and that row's remaining values feed the next scan,
' while many of them must make f2.fAdvantage_prize_4Z return False. Cross-checks after the deepest
' scan tie earlier rows together before a final f2.fCourseIsResolved_2 gate. If nothing qualifies,
' both fields keep their previous values.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' The result is the pair vPozicIgrok and vFlag3, written together just before Exit Sub. A
    ''' failed search leaves both untouched, so vFlag3 only signals a match if it was not already 1
    ''' before the call. Tables are read in the order 20, 30, 13, 12, 15, 15 again, 27, 24, and rows
    ''' within each table are tried from index 0 upward, so the first qualifying chain in that order
    ''' wins.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_11_22_Plus_11B_12_Plus_11_13Z_Plus_12_13_Plus_22_13Z()
        ' Each Dim list declares every listed name As Integer, starting at 0. None is reset
        ' between loop iterations, so a slot such as vRazlika24 can still hold data from an
        ' earlier row. The v3 and v5 to v12 flags ensure a slot was refreshed for the current rows
        ' before it is read.
        Dim vRazlika12, vRazlika23, vPar5, vPar6, vPar7, vPar8, vPar9, vPar10, vPar11, vPar12, vPar13 As Integer
        Dim v1, v3, v4, v5, v6, v7, v8, v9, v10, v11, v12 As Integer
        Dim vRazlika46, vRazlika47, vRazlika67, vPar1, vPar2, vPar3, vPar4 As Integer
        Dim vRazlika58, vPozic01, vPozic02, vPozic03, vPozic04, vPozic05, vPozic06, vPozic07, vPozic08, vPozic09 As Integer
        Dim vRazlika14, vRazlika15, vRazlika18, vRazlika9, vPar13Z, vPar12Z, vPar11Z, vPar2_2, vPar1_2, vPar2_3, vPar10Z, vPar9Z As Integer
        Dim vRazlika24, vRazlika25, vRazlika26, vRazlika27, vPar14, vPar15 As Integer
        Dim vP1, vP2, vP3, vP4, vP5, vP6, vP7, vP8, vP9, vP10 As Integer
        ' Outer scan: each row of vPozicProtivnik20 offers a candidate vP1 from column 0 and a
        ' companion vP2 from column 1; only vP1 can end up in vPozicIgrok.
        For p1 = 0 To vNumPozicProtivnik20 - 1
            vP1 = vPozicProtivnik20(p1, 0) : vP2 = vPozicProtivnik20(p1, 1) : vP3 = vPozicProtivnik20(p1, 3) : vP4 = vPozicProtivnik20(p1, 4) : vP5 = vPozicProtivnik20(p1, 5)
            ' VB's And does not short-circuit, so both f2 calls run for every row. The row
            ' continues only if fPosRoundPos(vP1, vP2) is True and fAdvantage_prize_4Z(vP2) is
            ' False.
            If f2.fPosRoundPos(vP1, vP2) = True And Not f2.fAdvantage_prize_4Z(vP2) Then
                ' vP1 must also appear in column 0 of vPozicProtivnik30. The scan does not stop at
                ' the first such row, so a value listed in several rows runs the whole inner
                ' search again with the same inputs and the same outcome.
                For p = 0 To vNumPozicProtivnik30 - 1
                    v1 = vPozicProtivnik30(p, 0)
                    If v1 = vP1 Then
                        ' Each row of vPozicProtivnik13 is read as a group of four values from
                        ' columns 0, 3, 4 and 5; the row qualifies when vP1 is one of them.
                        For p2 = 0 To vNumPozicProtivnik13 - 1
                            v1 = vPozicProtivnik13(p2, 0) : vP6 = vPozicProtivnik13(p2, 3) : vP7 = vPozicProtivnik13(p2, 4) : vP8 = vPozicProtivnik13(p2, 5)
                            If vP1 = v1 Or vP1 = vP6 Or vP1 = vP7 Or vP1 = vP8 Then
                                ' Besides the group, columns 8 and 9 (vPar11Z, vPar10Z) are kept
                                ' for the late check against the key of the vPozicProtivnik27 row.
                                vRazlika12 = vPozicProtivnik13(p2, 0) : vRazlika23 = vPozicProtivnik13(p2, 3) : vRazlika67 = vPozicProtivnik13(p2, 4) : vRazlika9 = vPozicProtivnik13(p2, 5) : vPar11Z = vPozicProtivnik13(p2, 8) : vPar10Z = vPozicProtivnik13(p2, 9)
                                If True Then
                                    ' The v3 chain picks the first of columns 0, 3, 4, 5 that
                                    ' equals vP1 and puts the other three into v4, vP9, vP10.
                                    ' Example: group (7, 12, 15, 20) with vP1 = 15 fails the first
                                    ' two tests, matches column 4, and yields v4 = 7, vP9 = 12,
                                    ' vP10 = 20. If vP1 appears twice, the earlier column wins and
                                    ' the later copy lands among the three.
                                    v3 = 0
                                    If v3 = 0 Then
                                        ' In a single-line If, every colon-joined statement after
                                        ' Then runs only when the test holds, so v3 = 1 is set
                                        ' only on a match.
                                        If vP1 = v1 Then v4 = vP6 : vP9 = vP7 : vP10 = vP8 : v3 = 1
                                    End If
                                    If v3 = 0 Then
                                        If vP1 = vP6 Then v4 = v1 : vP9 = vP7 : vP10 = vP8 : v3 = 1
                                    End If
                                    If v3 = 0 Then
                                        If vP1 = vP7 Then v4 = v1 : vP9 = vP6 : vP10 = vP8 : v3 = 1
                                    End If
                                    If v3 = 0 Then
                                        If vP1 = vP8 Then v4 = v1 : vP9 = vP6 : vP10 = vP7 : v3 = 1
                                    End If
                                    ' v3 is always 1 here, because the row was accepted only when
                                    ' vP1 matched one of the four columns.
                                    If v3 = 1 Then
                                        If True Then
                                            ' vPozicProtivnik12 rows whose column 0 is v4, vP9 or
                                            ' vP10 continue. Their columns 1 to 3 (vPar6 to vPar8)
                                            ' later key the second vPozicProtivnik15 scan, and one
                                            ' of columns 4 and 5 (vPar13Z, vPar12Z) must equal vP1
                                            ' at the final check.
                                            For p3 = 0 To vNumPozicProtivnik12 - 1
                                                v1 = vPozicProtivnik12(p3, 0)
                                                If v1 = v4 Or v1 = vP9 Or v1 = vP10 Then
                                                    vPar5 = vPozicProtivnik12(p3, 0) : vPar6 = vPozicProtivnik12(p3, 1) : vPar7 = vPozicProtivnik12(p3, 2) : vPar8 = vPozicProtivnik12(p3, 3) : vPar13Z = vPozicProtivnik12(p3, 4) : vPar12Z = vPozicProtivnik12(p3, 5)
                                                    If True Then
                                                        ' Same selection with three slots: the matched one
                                                        ' of v4, vP9, vP10 is dropped and the other two
                                                        ' become vRazlika58 and vRazlika14. Example: v4 = 7,
                                                        ' vP9 = 12, vP10 = 20 and a row starting with 12
                                                        ' give vRazlika58 = 7, vRazlika14 = 20.
                                                        v5 = 0
                                                        If v5 = 0 Then
                                                            If v1 = v4 Then vRazlika58 = vP9 : vRazlika14 = vP10 : v5 = 1
                                                        End If
                                                        If v5 = 0 Then
                                                            If v1 = vP9 Then vRazlika58 = v4 : vRazlika14 = vP10 : v5 = 1
                                                        End If
                                                        If v5 = 0 Then
                                                            If v1 = vP10 Then vRazlika58 = v4 : vRazlika14 = vP9 : v5 = 1
                                                        End If
                                                        If v5 = 1 Then
                                                            If True Then
                                                                ' First vPozicProtivnik15 scan, keyed by vRazlika58
                                                                ' or vRazlika14. Columns 1 and 2 (vPozic02,
                                                                ' vPozic03) later key the vPozicProtivnik24 scan.
                                                                ' Column 3 (vPar11) is the value later rows must not
                                                                ' repeat. Columns 6 and 7 are tested here.
                                                                For p4 = 0 To vNumPozicProtivnik15 - 1
                                                                    v1 = vPozicProtivnik15(p4, 0)
                                                                    If v1 = vRazlika58 Or v1 = vRazlika14 Then
                                                                        vPozic01 = vPozicProtivnik15(p4, 0) : vPozic02 = vPozicProtivnik15(p4, 1) : vPozic03 = vPozicProtivnik15(p4, 2) : vPar9 = vPozicProtivnik15(p4, 6) : vPar2_2 = vPozicProtivnik15(p4, 7) : vPar11 = vPozicProtivnik15(p4, 3)
                                                                        ' Both checks are evaluated regardless of the first
                                                                        ' result, and both must return False.
                                                                        If Not f2.fAdvantage_prize_4Z(vPar9) And Not f2.fAdvantage_prize_4Z(vPar2_2) Then
                                                                            ' Whichever of vRazlika58 and vRazlika14 did not
                                                                            ' match column 0 becomes vRazlika15 and must also
                                                                            ' make fAdvantage_prize_4Z return False.
                                                                            v6 = 0
                                                                            If v6 = 0 Then
                                                                                If v1 = vRazlika58 Then vRazlika15 = vRazlika14 : v6 = 1
                                                                            End If
                                                                            If v6 = 0 Then
                                                                                If v1 = vRazlika14 Then vRazlika15 = vRazlika58 : v6 = 1
                                                                            End If
                                                                            If v6 = 1 Then
                                                                                If Not f2.fAdvantage_prize_4Z(vRazlika15) Then
                                                                                    ' Second vPozicProtivnik15 scan, restarting at row 0
                                                                                    ' and keyed by columns 1 to 3 of the
                                                                                    ' vPozicProtivnik12 row. Rows whose column 3 equals
                                                                                    ' vPar11 are rejected, which includes the row the
                                                                                    ' first scan chose.
                                                                                    For p5 = 0 To vNumPozicProtivnik15 - 1
                                                                                        v1 = vPozicProtivnik15(p5, 0)
                                                                                        If v1 = vPar6 Or v1 = vPar7 Or v1 = vPar8 Then
                                                                                            vPozic04 = vPozicProtivnik15(p5, 0) : vPozic05 = vPozicProtivnik15(p5, 1) : vPozic06 = vPozicProtivnik15(p5, 2) : vPar1_2 = vPozicProtivnik15(p5, 6) : vPar2_3 = vPozicProtivnik15(p5, 7) : vPar12 = vPozicProtivnik15(p5, 3)
                                                                                            If Not vPar12 = vPar11 And Not f2.fAdvantage_prize_4Z(vPar1_2) And Not f2.fAdvantage_prize_4Z(vPar2_3) Then
                                                                                                ' The matched one of vPar6, vPar7, vPar8 is dropped
                                                                                                ' and the other two become vRazlika46 and
                                                                                                ' vRazlika47, the keys for vPozicProtivnik27.
                                                                                                ' Example: (vPar6, vPar7, vPar8) = (3, 9, 14) and a
                                                                                                ' row starting with 9 give vRazlika46 = 3,
                                                                                                ' vRazlika47 = 14.
                                                                                                v7 = 0
                                                                                                If v7 = 0 Then
                                                                                                    If v1 = vPar6 Then vRazlika46 = vPar7 : vRazlika47 = vPar8 : v7 = 1
                                                                                                End If
                                                                                                If v7 = 0 Then
                                                                                                    If v1 = vPar7 Then vRazlika46 = vPar6 : vRazlika47 = vPar8 : v7 = 1
                                                                                                End If
                                                                                                If v7 = 0 Then
                                                                                                    If v1 = vPar8 Then vRazlika46 = vPar6 : vRazlika47 = vPar7 : v7 = 1
                                                                                                End If
                                                                                                If v7 = 1 Then
                                                                                                    If True Then
                                                                                                        ' vPozicProtivnik27 rows are keyed by vRazlika46 or
                                                                                                        ' vRazlika47. Column 0 is kept as vPozic07 for the
                                                                                                        ' later match with columns 8 and 9 of the
                                                                                                        ' vPozicProtivnik13 row. Columns 1 and 2 (vPozic08,
                                                                                                        ' vPozic09) are kept for the overlap test with
                                                                                                        ' vPozic05 and vPozic06.
                                                                                                        For p6 = 0 To vNumPozicProtivnik27 - 1
                                                                                                            v1 = vPozicProtivnik27(p6, 0)
                                                                                                            If v1 = vRazlika46 Or v1 = vRazlika47 Then
                                                                                                                vPozic07 = vPozicProtivnik27(p6, 0) : vPozic08 = vPozicProtivnik27(p6, 1) : vPozic09 = vPozicProtivnik27(p6, 2) : vPar1 = vPozicProtivnik27(p6, 3) : vPar2 = vPozicProtivnik27(p6, 4)
                                                                                                                If True Then
                                                                                                                    ' The other of vRazlika46 and vRazlika47 becomes
                                                                                                                    ' vPar9Z and must make fAdvantage_prize_4Z return
                                                                                                                    ' False.
                                                                                                                    v8 = 0
                                                                                                                    If v8 = 0 Then
                                                                                                                        If v1 = vRazlika46 Then vPar9Z = vRazlika47 : v8 = 1
                                                                                                                    End If
                                                                                                                    If v8 = 0 Then
                                                                                                                        If v1 = vRazlika47 Then vPar9Z = vRazlika46 : v8 = 1
                                                                                                                    End If
                                                                                                                    If v8 = 1 Then
                                                                                                                        If Not f2.fAdvantage_prize_4Z(vPar9Z) Then
                                                                                                                            ' Deepest scan: vPozicProtivnik24 rows keyed by
                                                                                                                            ' vPozic02 or vPozic03 from the first
                                                                                                                            ' vPozicProtivnik15 row. Columns 2 and 3 must both
                                                                                                                            ' differ from vPar11. Columns 1, 4 and 5 must each
                                                                                                                            ' make fAdvantage_prize_4Z return False, and all
                                                                                                                            ' five tests run because And does not short-circuit.
                                                                                                                            For p7 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                                v1 = vPozicProtivnik24(p7, 0)
                                                                                                                                If v1 = vPozic02 Or v1 = vPozic03 Then
                                                                                                                                    vPar14 = vPozicProtivnik24(p7, 1) : vPar13 = vPozicProtivnik24(p7, 4) : vPar10 = vPozicProtivnik24(p7, 5) : vPar3 = vPozicProtivnik24(p7, 2) : vPar4 = vPozicProtivnik24(p7, 3) : vPar15 = vPozicProtivnik24(p7, 0)
                                                                                                                                    If Not vPar3 = vPar11 And Not vPar4 = vPar11 And Not f2.fAdvantage_prize_4Z(vPar14) And Not f2.fAdvantage_prize_4Z(vPar13) And Not f2.fAdvantage_prize_4Z(vPar10) Then
                                                                                                                                        ' The other of vPozic02 and vPozic03 becomes
                                                                                                                                        ' vRazlika18 and must pass the same
                                                                                                                                        ' fAdvantage_prize_4Z test.
                                                                                                                                        v9 = 0
                                                                                                                                        If v9 = 0 Then
                                                                                                                                            If v1 = vPozic02 Then vRazlika18 = vPozic03 : v9 = 1
                                                                                                                                        End If
                                                                                                                                        If v9 = 0 Then
                                                                                                                                            If v1 = vPozic03 Then vRazlika18 = vPozic02 : v9 = 1
                                                                                                                                        End If
                                                                                                                                        If v9 = 1 Then
                                                                                                                                            If Not f2.fAdvantage_prize_4Z(vRazlika18) Then
                                                                                                                                                ' Looks for a value shared by the second
                                                                                                                                                ' vPozicProtivnik15 row (vPozic05, vPozic06) and the
                                                                                                                                                ' vPozicProtivnik27 row (vPozic08, vPozic09), trying
                                                                                                                                                ' the four pairings in a fixed order. The unshared
                                                                                                                                                ' value of the 27 row goes to vRazlika24 and that of
                                                                                                                                                ' the 15 row to vRazlika25. Example: (4, 8) and (8,
                                                                                                                                                ' 11) fail the first two tests and match vPozic06 =
                                                                                                                                                ' vPozic08, giving vRazlika24 = 11, vRazlika25 = 4.
                                                                                                                                                ' With no shared value, v10 stays 0 and the row is
                                                                                                                                                ' dropped.
                                                                                                                                                v10 = 0
                                                                                                                                                If v10 = 0 Then
                                                                                                                                                    If vPozic05 = vPozic08 Then vRazlika24 = vPozic09 : vRazlika25 = vPozic06 : v10 = 1
                                                                                                                                                End If
                                                                                                                                                If v10 = 0 Then
                                                                                                                                                    If vPozic05 = vPozic09 Then vRazlika24 = vPozic08 : vRazlika25 = vPozic06 : v10 = 1
                                                                                                                                                End If
                                                                                                                                                If v10 = 0 Then
                                                                                                                                                    If vPozic06 = vPozic08 Then vRazlika24 = vPozic09 : vRazlika25 = vPozic05 : v10 = 1
                                                                                                                                                End If
                                                                                                                                                If v10 = 0 Then
                                                                                                                                                    If vPozic06 = vPozic09 Then vRazlika24 = vPozic08 : vRazlika25 = vPozic05 : v10 = 1
                                                                                                                                                End If
                                                                                                                                                If v10 = 1 Then
                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vRazlika24) And Not f2.fAdvantage_prize_4Z(vRazlika25) Then
                                                                                                                                                        ' One of columns 8 and 9 of the vPozicProtivnik13
                                                                                                                                                        ' row must equal vPozic07, the key of the
                                                                                                                                                        ' vPozicProtivnik27 row, with column 8 tried first.
                                                                                                                                                        ' The other becomes vRazlika26 and must make
                                                                                                                                                        ' fAdvantage_prize_4Z return False.
                                                                                                                                                        v11 = 0
                                                                                                                                                        If v11 = 0 Then
                                                                                                                                                            If vPar11Z = vPozic07 Then vRazlika26 = vPar10Z : v11 = 1
                                                                                                                                                        End If
                                                                                                                                                        If v11 = 0 Then
                                                                                                                                                            If vPar10Z = vPozic07 Then vRazlika26 = vPar11Z : v11 = 1
                                                                                                                                                        End If
                                                                                                                                                        If v11 = 1 Then
                                                                                                                                                            If Not f2.fAdvantage_prize_4Z(vRazlika26) Then
                                                                                                                                                                ' Likewise, one of columns 4 and 5 of the
                                                                                                                                                                ' vPozicProtivnik12 row must equal the candidate
                                                                                                                                                                ' vP1. The other, vRazlika27, must make
                                                                                                                                                                ' fAdvantage_prize_4Z return False.
                                                                                                                                                                v12 = 0
                                                                                                                                                                If v12 = 0 Then
                                                                                                                                                                    If vPar13Z = vP1 Then vRazlika27 = vPar12Z : v12 = 1
                                                                                                                                                                End If
                                                                                                                                                                If v12 = 0 Then
                                                                                                                                                                    If vPar12Z = vP1 Then vRazlika27 = vPar13Z : v12 = 1
                                                                                                                                                                End If
                                                                                                                                                                If v12 = 1 Then
                                                                                                                                                                    If Not f2.fAdvantage_prize_4Z(vRazlika27) Then
                                                                                                                                                                        ' Final gate: the candidate is accepted only when
                                                                                                                                                                        ' f2.fCourseIsResolved_2(vP1, 2) returns True.
                                                                                                                                                                        ' Otherwise scanning resumes with the next
                                                                                                                                                                        ' vPozicProtivnik24 row, then outward through every
                                                                                                                                                                        ' enclosing loop.
                                                                                                                                                                        If f2.fCourseIsResolved_2(vP1, 2) Then
                                                                                                                                                                            ' Exit Sub leaves all eight loops at once, so the
                                                                                                                                                                            ' first qualifying chain in scan order decides
                                                                                                                                                                            ' vPozicIgrok and no later candidate can overwrite
                                                                                                                                                                            ' it.
                                                                                                                                                                            vPozicIgrok = vP1 : vFlag3 = 1 : Exit Sub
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
                                                                                                                                End If
                                                                                                                            Next p7
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next p6
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next p5
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next p4
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next p3
                                        End If
                                    End If
                                End If
                            End If
                        Next p2
                    End If
                Next p
            End If
        Next p1
    End Sub
End Class
