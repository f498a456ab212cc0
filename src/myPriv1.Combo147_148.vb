' Picks one cell number from the shared position tables, writes it to vPozicIgrok and sets vFlag3
' to 1, returning at the first candidate that passes every check. The argument n picks the table
' set: 2 reads the vPozicIgrok20/24/27 tables with the fAdvantage_loss checks, 1 reads the
' vPozicProtivnik tables with the fAdvantage_prize_4Z checks, and any other value does nothing.
' fCombo148 joins a *20 row to *27 rows with the same key and then to one *24 row; fCombo147 pairs
' two *27 rows with the same key and follows two *24 lookups. Both need the tables and their row
' counts filled before the call. Neither clears vFlag3 or vPozicIgrok when nothing is found, so
' the caller must reset the flag before reading it.
Partial Public Class myPriv1
    ''' <summary>
    ''' Joins three tables for the side given by n. A *20 row supplies cell p1. A *27 row with the
    ''' same key supplies two linked keys (columns 1 and 2) and a pair (columns 3 and 4). A *24 row
    ''' keyed by one of the linked keys must carry a different pair in its columns 2 and 3. The
    ''' other linked key and p1 then get the final checks, and the first p1 to pass is stored. Rows
    ''' are tried in table order, so earlier rows win.
    ''' </summary>
    Private Sub fCombo148(ByVal n As Integer)
        'зевок
        Dim p1, pd1, pg1, pj1, pm1, pz1 As Integer
        Dim pd2, pd3, pd4, pd5 As Integer
        Dim p27, p24, p2, p3, p4, p5, p6 As Integer
        Dim v, ColNum, RowNum As Integer
        Dim d1, d2, d3, d4, d5 As Integer
        Dim d, i As Integer
        Dim p As Integer
        Dim i1, f, f1 As Integer

        ' n = 2 works on the Igrok tables. The *20 rows are read up to column 5, the *27 rows up
        ' to column 4 and the *24 rows up to column 5.
        If n = 2 Then
            ' The row count bounds the scan; a count of zero or less skips the whole branch.
            For ColNum = 0 To vNumPozicIgrok20 - 1
                p1 = vPozicIgrok20(ColNum, 0)
                pg1 = vPozicIgrok20(ColNum, 1)
                pj1 = vPozicIgrok20(ColNum, 3)
                pm1 = vPozicIgrok20(ColNum, 4)
                pz1 = vPozicIgrok20(ColNum, 5)
                ' Only column 1 of the *20 row is tested here. A row for which fAdvantage_loss_2
                ' returns True is dropped before any join work is done.
                If Not f2.fAdvantage_loss_2(pg1) Then
                    ' Every *27 row is scanned, not only the first match, so several *27 rows with
                    ' the same key as p1 are each tried in turn.
                    For RowNum = 0 To vNumPozicIgrok27 - 1
                        p27 = vPozicIgrok27(RowNum, 0)
                        ' This acts as an equality filter: only rows whose column 0 equals p1
                        ' enter the case body.
                        Select Case p27
                            Case p1
                                pd1 = vPozicIgrok27(RowNum, 0)
                                pd2 = vPozicIgrok27(RowNum, 1)
                                pd3 = vPozicIgrok27(RowNum, 2)
                                pd4 = vPozicIgrok27(RowNum, 3)
                                pd5 = vPozicIgrok27(RowNum, 4)
                                ' The always-true case only opens a block. It has no effect on
                                ' which rows pass.
                                Select Case True
                                    Case 1 = 1
                                        ' All *24 rows are scanned for each matching *27 row. The
                                        ' work grows with the product of the three row counts.
                                        For d = 0 To vNumPozicIgrok24 - 1
                                            p24 = vPozicIgrok24(d, 0)
                                            ' Rows are kept when their key equals either linked
                                            ' key, pd2 or pd3. If pd2 equals pd3, a single row
                                            ' still enters only once.
                                            Select Case p24
                                                Case pd2, pd3
                                                    p2 = vPozicIgrok24(d, 1)
                                                    p3 = vPozicIgrok24(d, 4)
                                                    p4 = vPozicIgrok24(d, 5)
                                                    p5 = vPozicIgrok24(d, 2)
                                                    p6 = vPozicIgrok24(d, 3)
                                                    v = vPozicIgrok24(d, 0)
                                                    ' And binds tighter than Or, so this skips the *24
                                                    ' row when its pair (columns 2 and 3) equals the *27
                                                    ' pair in either order. For example, with pd4 = 5
                                                    ' and pd5 = 9, a row holding 9 and 5 is skipped.
                                                    ' Exit Select leaves the Select Case p24 block and
                                                    ' moves on to the next d.
                                                    If p5 = pd4 And p6 = pd5 Or p5 = pd5 And p6 = pd4 Then Exit Select
                                                    Select Case True
                                                        Case 1 = 1
                                                            ' f1 records whether a partner key was found. It is
                                                            ' reset for each *24 row so that an earlier row
                                                            ' cannot leak a value into i1.
                                                            f1 = 0
                                                            If f1 = 0 Then
                                                                ' If the *24 key matched pd2, the partner is pd3.
                                                                ' For example, with pd2 = 12, pd3 = 30 and p24 = 12,
                                                                ' i1 becomes 30.
                                                                If p24 = pd2 Then
                                                                    i1 = pd3
                                                                    f1 = 1
                                                                End If

                                                            End If

                                                            ' This is reached only when the first test failed,
                                                            ' so when pd2 equals pd3 the first branch has
                                                            ' already won.
                                                            If f1 = 0 Then
                                                                If p24 = pd3 Then
                                                                    i1 = pd2
                                                                    f1 = 1
                                                                End If

                                                            End If

                                                            If f1 = 1 Then
                                                                ' The partner key, not the matched one, must fail
                                                                ' the fAdvantage_loss check.
                                                                If Not f2.fAdvantage_loss(i1) Then
                                                                    ' Because And binds tighter than Or, this reads
                                                                    ' fCourseIsResolved_2(p1, n) And ((Igrok = "+" And
                                                                    ' Not danger check) Or Igrok = "0"). An Igrok value
                                                                    ' other than "+" or "0" never passes. These are And,
                                                                    ' not AndAlso, so every call here runs even when the
                                                                    ' result is already decided.
                                                                    If f2.fCourseIsResolved_2(p1, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(p1) Or Igrok = "0") Then
                                                                        ' The first passing p1 is stored, and the early
                                                                        ' Return stops all three loops at once.
                                                                        vPozicIgrok = p1
                                                                        vFlag3 = 1
                                                                        Return
                                                                    End If

                                                                End If

                                                            End If

                                                    End Select

                                            End Select

                                        Next d

                                End Select

                        End Select

                    Next RowNum

                End If

            Next ColNum

        End If

        ' n = 1 repeats the same join on the Protivnik tables, using the fAdvantage_prize_4Z
        ' checks in place of the fAdvantage_loss ones.
        If n = 1 Then
            ' As in the n = 2 branch, a zero row count skips everything.
            For ColNum = 0 To vNumPozicProtivnik20 - 1
                p1 = vPozicProtivnik20(ColNum, 0)
                pg1 = vPozicProtivnik20(ColNum, 1)
                pj1 = vPozicProtivnik20(ColNum, 3)
                pm1 = vPozicProtivnik20(ColNum, 4)
                pz1 = vPozicProtivnik20(ColNum, 5)
                ' The *20 row is dropped when fAdvantage_prize_4Z_2 returns True for its column 1.
                If Not f2.fAdvantage_prize_4Z_2(pg1) Then
                    For RowNum = 0 To vNumPozicProtivnik27 - 1
                        p27 = vPozicProtivnik27(RowNum, 0)
                        Select Case p27
                            Case p1
                                pd1 = vPozicProtivnik27(RowNum, 0)
                                pd2 = vPozicProtivnik27(RowNum, 1)
                                pd3 = vPozicProtivnik27(RowNum, 2)
                                pd4 = vPozicProtivnik27(RowNum, 3)
                                pd5 = vPozicProtivnik27(RowNum, 4)
                                Select Case True
                                    Case 1 = 1
                                        ' All *24 rows are scanned for each *27 row that matches
                                        ' p1.
                                        For d = 0 To vNumPozicProtivnik24 - 1
                                            p24 = vPozicProtivnik24(d, 0)
                                            Select Case p24
                                                Case pd2, pd3
                                                    p2 = vPozicProtivnik24(d, 1)
                                                    p3 = vPozicProtivnik24(d, 4)
                                                    p4 = vPozicProtivnik24(d, 5)
                                                    p5 = vPozicProtivnik24(d, 2)
                                                    p6 = vPozicProtivnik24(d, 3)
                                                    v = vPozicProtivnik24(d, 0)
                                                    ' The same unordered pair test as in the n = 2
                                                    ' branch: a *24 row with the *27 pair in either
                                                    ' order is skipped.
                                                    If p5 = pd4 And p6 = pd5 Or p5 = pd5 And p6 = pd4 Then Exit Select
                                                    Select Case True
                                                        Case 1 = 1
                                                            ' f1 is reset for each *24 row. The two tests below
                                                            ' then choose the linked key that was not matched.
                                                            f1 = 0
                                                            If f1 = 0 Then
                                                                If p24 = pd2 Then
                                                                    i1 = pd3
                                                                    f1 = 1
                                                                End If

                                                            End If

                                                            If f1 = 0 Then
                                                                If p24 = pd3 Then
                                                                    i1 = pd2
                                                                    f1 = 1
                                                                End If

                                                            End If

                                                            If f1 = 1 Then
                                                                ' The partner key must not pass fAdvantage_prize_4Z.
                                                                If Not f2.fAdvantage_prize_4Z(i1) Then
                                                                    ' fCourseIsResolved_2 must hold for both n (here 1)
                                                                    ' and 2. The side symbol tested is still Igrok, not
                                                                    ' Protivnik.
                                                                    If f2.fCourseIsResolved_2(p1, n) And f2.fCourseIsResolved_2(p1, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(p1) Or Igrok = "0") Then
                                                                        ' The result goes into the same vPozicIgrok and
                                                                        ' vFlag3 as in the n = 2 branch, so the caller
                                                                        ' cannot tell from the result which branch produced
                                                                        ' it.
                                                                        vPozicIgrok = p1
                                                                        vFlag3 = 1
                                                                        Return
                                                                    End If

                                                                End If

                                                            End If

                                                    End Select

                                            End Select

                                        Next d

                                End Select

                        End Select

                    Next RowNum

                End If

            Next ColNum

        End If

    End Sub
    ''' <summary>
    ''' A two-level chain for the side given by n. Each *27 row (cell d1, linked keys d5 and d6,
    ''' pair d7 and d8) is paired with another *27 row of the same key whose pair differs. A *24 row
    ''' keyed d5 or d6 must pass the column checks, and its partner key f must pass too. A second
    ''' *24 row keyed q3 or q4 must carry a pair that differs from all three earlier pairs and pass
    ''' the same checks. The first d1 that clears everything is stored.
    ''' </summary>
    Private Sub fCombo147(ByVal n As Integer)
        'зевок
        Dim d As Integer
        Dim p As Integer
        Dim v, ColNum, RowNum, RowNum2 As Integer
        Dim v1, v2, v3, v4, v5 As Integer
        Dim d1, d2, d3, d4, d5 As Integer
        Dim d6, d7, d8, d9, d10, d11, d12, d13, d14 As Integer
        Dim i1, f, f1 As Integer
        Dim q1, q2, q3, q4, q5 As Integer
        Dim q10, q11, q12, q13, q14 As Integer

        ' n = 2 uses the Igrok tables, and the side symbol tested is Igrok throughout.
        If n = 2 Then
            ' The outer row fixes d1, its linked keys d5 and d6, and its pair d7 and d8.
            For ColNum = 0 To vNumPozicIgrok27 - 1
                d1 = vPozicIgrok27(ColNum, 0)
                d5 = vPozicIgrok27(ColNum, 1)
                d6 = vPozicIgrok27(ColNum, 2)
                d7 = vPozicIgrok27(ColNum, 3)
                d8 = vPozicIgrok27(ColNum, 4)
                Select Case True
                    Case 1 = 1
                        ' The same table is scanned again to find a second row with key d1.
                        For RowNum = 0 To vNumPozicIgrok27 - 1
                            q1 = vPozicIgrok27(RowNum, 0)
                            Select Case q1
                                Case d1
                                    q2 = vPozicIgrok27(RowNum, 0)
                                    q3 = vPozicIgrok27(RowNum, 1)
                                    q4 = vPozicIgrok27(RowNum, 2)
                                    q5 = vPozicIgrok27(RowNum, 3)
                                    q10 = vPozicIgrok27(RowNum, 4)
                                    ' The unordered pair test also rejects the outer row matched
                                    ' against itself, since its pair is the same. Only a different
                                    ' *27 row with the same key and a different pair goes on.
                                    If q5 = d7 And q10 = d8 Or q5 = d8 And q10 = d7 Then Exit Select
                                    Select Case True
                                        Case 1 = 1
                                            ' q1 is reused here as the *24 key. Select Case reads
                                            ' it once when the block is entered, so overwriting it
                                            ' does not disturb the enclosing Select.
                                            For d = 0 To vNumPozicIgrok24 - 1
                                                q1 = vPozicIgrok24(d, 0)
                                                Select Case q1
                                                    Case d5, d6
                                                        q11 = vPozicIgrok24(d, 1)
                                                        q12 = vPozicIgrok24(d, 4)
                                                        q13 = vPozicIgrok24(d, 5)
                                                        q14 = vPozicIgrok24(d, 2)
                                                        v1 = vPozicIgrok24(d, 3)
                                                        v2 = vPozicIgrok24(d, 0)
                                                        ' Column 6 is read, so the *24 rows need at least
                                                        ' seven columns.
                                                        v3 = vPozicIgrok24(d, 6)
                                                        ' The pair in columns 2 and 3 is compared in either
                                                        ' order against both *27 pairs, (d7, d8) and (q5,
                                                        ' q10). A match with either pair skips the row.
                                                        If q14 = d7 And v1 = d8 Or q14 = d8 And v1 = d7 Or q14 = q5 And v1 = q10 Or q14 = q10 And v1 = q5 Or q14 = q5 And v1 = q10 Or q14 = q10 And v1 = q5 Then Exit Select
                                                        ' The checks on columns 1, 4 and 5 must all be
                                                        ' False. Grouped, the side test reads Igrok = "0" Or
                                                        ' (Igrok = "+" And column 6 = 0).
                                                        If Not f2.fAdvantage_loss(q11) And Not f2.fAdvantage_loss(q12) And Not f2.fAdvantage_loss(q13) And (Igrok = "0" Or Igrok = "+" And v3 = 0) Then
                                                                ' f receives the partner of whichever of d5 or d6
                                                                ' matched. For example, with d5 = 7, d6 = 15 and q1
                                                                ' = 15, f becomes 7.
                                                                f1 = 0
                                                                If f1 = 0 Then
                                                                    If q1 = d5 Then
                                                                        f = d6
                                                                        f1 = 1
                                                                    End If

                                                                End If

                                                                If f1 = 0 Then
                                                                    If q1 = d6 Then
                                                                        f = d5
                                                                        f1 = 1
                                                                    End If

                                                                End If

                                                                If f1 = 1 Then
                                                                    ' The partner f must also fail fAdvantage_loss
                                                                    ' before the deeper scan starts.
                                                                    If Not f2.fAdvantage_loss(f) Then
                                                                        ' From here on q1 is overwritten by each *24 key
                                                                        ' read in this loop. Code placed after this point
                                                                        ' sees the last key read, not the d5 or d6 match.
                                                                        For RowNum2 = 0 To vNumPozicIgrok24 - 1
                                                                            q1 = vPozicIgrok24(RowNum2, 0)
                                                                            Select Case q1
                                                                                ' The keys searched for now are the second *27 row's
                                                                                ' linked keys, q3 and q4.
                                                                                Case q3, q4
                                                                                    v4 = vPozicIgrok24(RowNum2, 1)
                                                                                    v5 = vPozicIgrok24(RowNum2, 4)
                                                                                    d9 = vPozicIgrok24(RowNum2, 5)
                                                                                    d10 = vPozicIgrok24(RowNum2, 2)
                                                                                    d11 = vPozicIgrok24(RowNum2, 3)
                                                                                    d12 = vPozicIgrok24(RowNum2, 0)
                                                                                    d13 = vPozicIgrok24(RowNum2, 6)
                                                                                    ' The new pair is compared in either order against
                                                                                    ' all three pairs seen so far: the outer *27 pair,
                                                                                    ' the second *27 pair and the first *24 pair.
                                                                                    If d10 = d7 And d11 = d8 Or d10 = d8 And d11 = d7 Or d10 = q5 And d11 = q10 Or d10 = q10 And d11 = q5 Or d10 = q5 And d11 = q10 Or d10 = q10 And d11 = q5 Or d10 = q14 And d11 = v1 Or d10 = v1 And d11 = q14 Or d10 = q14 And d11 = v1 Or d10 = v1 And d11 = q14 Then Exit Select
                                                                                    ' These are the same column 1, 4 and 5 checks and
                                                                                    ' the same column 6 rule as for the first *24 row.
                                                                                    If Not f2.fAdvantage_loss(v4) And Not f2.fAdvantage_loss(v5) And Not f2.fAdvantage_loss(d9) And (Igrok = "0" Or Igrok = "+" And d13 = 0) Then
                                                                                            ' v is reused as the found flag and is reset for
                                                                                            ' each row, as f1 is above.
                                                                                            v = 0
                                                                                            If v = 0 Then
                                                                                                ' i1 is the partner of the matched key: a match on
                                                                                                ' q3 gives q4, and a match on q4 gives q3.
                                                                                                If q1 = q3 Then
                                                                                                    i1 = q4
                                                                                                    v = 1
                                                                                                End If

                                                                                            End If

                                                                                            If v = 0 Then
                                                                                                If q1 = q4 Then
                                                                                                    i1 = q3
                                                                                                    v = 1
                                                                                                End If

                                                                                            End If

                                                                                            If v = 1 Then
                                                                                                ' Only if the last partner key also fails
                                                                                                ' fAdvantage_loss is the cell d1 itself checked.
                                                                                                If Not f2.fAdvantage_loss(i1) Then
                                                                                                    ' With And binding tighter than Or, the condition is
                                                                                                    ' fCourseIsResolved_2(d1, n) And ((Igrok = "+" And
                                                                                                    ' Not danger check) Or Igrok = "0"). Every call runs
                                                                                                    ' because And does not short-circuit.
                                                                                                    If f2.fCourseIsResolved_2(d1, n) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(d1) Or Igrok = "0") Then
                                                                                                        ' The cell stored is the key d1 shared by both *27
                                                                                                        ' rows, not any *24 key.
                                                                                                        vPozicIgrok = d1
                                                                                                        vFlag3 = 1
                                                                                                        Return
                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                    End If

                                                                            End Select

                                                                        Next RowNum2

                                                                    End If

                                                                End If

                                                        End If
                                                End Select

                                            Next d

                                    End Select

                            End Select

                        Next RowNum

                End Select

            Next ColNum

        End If

        ' n = 1 runs the same chain on the Protivnik tables, with the fAdvantage_prize_4Z checks.
        If n = 1 Then
            For ColNum = 0 To vNumPozicProtivnik27 - 1
                d1 = vPozicProtivnik27(ColNum, 0)
                d5 = vPozicProtivnik27(ColNum, 1)
                d6 = vPozicProtivnik27(ColNum, 2)
                d7 = vPozicProtivnik27(ColNum, 3)
                d8 = vPozicProtivnik27(ColNum, 4)
                Select Case True
                    Case 1 = 1
                        For RowNum = 0 To vNumPozicProtivnik27 - 1
                            q1 = vPozicProtivnik27(RowNum, 0)
                            Select Case q1
                                Case d1
                                    q2 = vPozicProtivnik27(RowNum, 0)
                                    q3 = vPozicProtivnik27(RowNum, 1)
                                    q4 = vPozicProtivnik27(RowNum, 2)
                                    q5 = vPozicProtivnik27(RowNum, 3)
                                    q10 = vPozicProtivnik27(RowNum, 4)
                                    ' As before, this skips the outer row itself and any same-key
                                    ' row with the same pair in either order.
                                    If q5 = d7 And q10 = d8 Or q5 = d8 And q10 = d7 Then Exit Select
                                    Select Case True
                                        Case 1 = 1
                                            For d = 0 To vNumPozicProtivnik24 - 1
                                                q1 = vPozicProtivnik24(d, 0)
                                                Select Case q1
                                                    Case d5, d6
                                                        q11 = vPozicProtivnik24(d, 1)
                                                        q12 = vPozicProtivnik24(d, 4)
                                                        q13 = vPozicProtivnik24(d, 5)
                                                        q14 = vPozicProtivnik24(d, 2)
                                                        v1 = vPozicProtivnik24(d, 3)
                                                        v2 = vPozicProtivnik24(d, 0)
                                                        v3 = vPozicProtivnik24(d, 6)
                                                        ' The first *24 row's pair must differ from both *27
                                                        ' pairs, in either order.
                                                        If q14 = d7 And v1 = d8 Or q14 = d8 And v1 = d7 Or q14 = q5 And v1 = q10 Or q14 = q10 And v1 = q5 Or q14 = q5 And v1 = q10 Or q14 = q10 And v1 = q5 Then Exit Select
                                                        ' The side rule here tests Protivnik, not Igrok: "0"
                                                        ' passes outright, while "+" needs column 6 to be 0.
                                                        If Not f2.fAdvantage_prize_4Z(q11) And Not f2.fAdvantage_prize_4Z(q12) And Not f2.fAdvantage_prize_4Z(q13) And (Protivnik = "0" Or Protivnik = "+" And v3 = 0) Then
                                                                f1 = 0
                                                                If f1 = 0 Then
                                                                    If q1 = d5 Then
                                                                        f = d6
                                                                        f1 = 1
                                                                    End If

                                                                End If

                                                                If f1 = 0 Then
                                                                    If q1 = d6 Then
                                                                        f = d5
                                                                        f1 = 1
                                                                    End If

                                                                End If

                                                                If f1 = 1 Then
                                                                    ' The partner of d5 or d6 must not pass
                                                                    ' fAdvantage_prize_4Z before the second *24 scan
                                                                    ' runs.
                                                                    If Not f2.fAdvantage_prize_4Z(f) Then
                                                                        For RowNum2 = 0 To vNumPozicProtivnik24 - 1
                                                                            q1 = vPozicProtivnik24(RowNum2, 0)
                                                                            Select Case q1
                                                                                Case q3, q4
                                                                                    v4 = vPozicProtivnik24(RowNum2, 1)
                                                                                    v5 = vPozicProtivnik24(RowNum2, 4)
                                                                                    d9 = vPozicProtivnik24(RowNum2, 5)
                                                                                    d10 = vPozicProtivnik24(RowNum2, 2)
                                                                                    d11 = vPozicProtivnik24(RowNum2, 3)
                                                                                    d12 = vPozicProtivnik24(RowNum2, 0)
                                                                                    d13 = vPozicProtivnik24(RowNum2, 6)
                                                                                    ' The second *24 pair must differ from all three
                                                                                    ' earlier pairs, in either order.
                                                                                    If d10 = d7 And d11 = d8 Or d10 = d8 And d11 = d7 Or d10 = q5 And d11 = q10 Or d10 = q10 And d11 = q5 Or d10 = q5 And d11 = q10 Or d10 = q10 And d11 = q5 Or d10 = q14 And d11 = v1 Or d10 = v1 And d11 = q14 Or d10 = q14 And d11 = v1 Or d10 = v1 And d11 = q14 Then Exit Select
                                                                                    ' This applies the same column 1, 4 and 5 checks and
                                                                                    ' the same Protivnik column 6 rule to the second *24
                                                                                    ' row.
                                                                                    If Not f2.fAdvantage_prize_4Z(v4) And Not f2.fAdvantage_prize_4Z(v5) And Not f2.fAdvantage_prize_4Z(d9) And (Protivnik = "0" Or Protivnik = "+" And d13 = 0) Then
                                                                                            v = 0
                                                                                            If v = 0 Then
                                                                                                If q1 = q3 Then
                                                                                                    i1 = q4
                                                                                                    v = 1
                                                                                                End If

                                                                                            End If

                                                                                            If v = 0 Then
                                                                                                If q1 = q4 Then
                                                                                                    i1 = q3
                                                                                                    v = 1
                                                                                                End If

                                                                                            End If

                                                                                            If v = 1 Then
                                                                                                ' The partner of q3 or q4 must fail
                                                                                                ' fAdvantage_prize_4Z.
                                                                                                If Not f2.fAdvantage_prize_4Z(i1) Then
                                                                                                    ' Unlike the column tests above, this final test
                                                                                                    ' uses Igrok, and it requires fCourseIsResolved_2 to
                                                                                                    ' hold for both n and 2.
                                                                                                    If f2.fCourseIsResolved_2(d1, n) And f2.fCourseIsResolved_2(d1, 2) And (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(d1) Or Igrok = "0") Then
                                                                                                        ' The result is written to vPozicIgrok and flagged
                                                                                                        ' in vFlag3, the same as in the n = 2 branch.
                                                                                                        vPozicIgrok = d1
                                                                                                        vFlag3 = 1
                                                                                                        Return
                                                                                                    End If

                                                                                                End If

                                                                                            End If

                                                                                    End If

                                                                            End Select

                                                                        Next RowNum2

                                                                    End If

                                                                End If

                                                        End If
                                                End Select

                                            Next d

                                    End Select

                            End Select

                        Next RowNum

                End Select

            Next ColNum

        End If
    End Sub

End Class
