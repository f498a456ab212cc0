' Searches the position tables held by myPriv1 for a cell where rows from two or three tables
' share a key and meet distinctness tests. On the first match it stores the chosen cell in
' vPozicIgrok and sets vFlag3 to 1, or sets the caller's vFlag1, and returns at once. Every
' routine treats column 0 of a row as its key and reads the tables and their vNum counts without
' changing them, so the caller must fill them first. The class field vPos1_1 is reused as scratch
' for each key read, and the success flags are only ever set to 1, so the caller has to clear them
' before a search.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a vPozicProtivnik24 row whose key has at least two vPozicProtivnik15 rows with
    ''' different column-3 values, neither of which equals that 24-row's columns 2 or 3. The first
    ''' such key where the radius count reaches 4 becomes the answer. If nothing qualifies,
    ''' vPozicIgrok and vFlag3 are left as they were.
    ''' </summary>
    Private Sub f3_2_2_Overlapping_2()
        Dim iRow24 As Integer, iRowA As Integer, iRowB As Integer
        Dim vCount As Integer
        Dim r24c0 As Integer, r24c1 As Integer, r24c2 As Integer, r24c3 As Integer, r24c4 As Integer, r24c5 As Integer
        Dim ra15c0 As Integer, ra15c1 As Integer, ra15c2 As Integer, ra15c3 As Integer, ra15c6 As Integer, ra15c7 As Integer
        Dim rb15c0 As Integer, rb15c1 As Integer, rb15c2 As Integer, rb15c3 As Integer, rb15c6 As Integer, rb15c7 As Integer
        ' The bound is the count minus one, so a count of zero or less skips the loop entirely and
        ' the routine ends without a result.
        For iRow24 = 0 To vNumPozicProtivnik24 - 1
            ' The row's cells are cached in locals so the nested scans below compare plain
            ' integers instead of indexing the array again.
            r24c1 = vPozicProtivnik24(iRow24, 1)
            r24c4 = vPozicProtivnik24(iRow24, 4)
            r24c5 = vPozicProtivnik24(iRow24, 5)
            r24c2 = vPozicProtivnik24(iRow24, 2)
            r24c3 = vPozicProtivnik24(iRow24, 3)
            r24c0 = vPozicProtivnik24(iRow24, 0)
            For iRowA = 0 To vNumPozicProtivnik15 - 1
                vPos1_1 = vPozicProtivnik15(iRowA, 0)
                ' A Select Case with a single Case acts as an equality filter: only 15-rows whose
                ' key equals the 24-row's key r24c0 are examined further.
                Select Case vPos1_1
                    Case r24c0
                        ra15c0 = vPozicProtivnik15(iRowA, 0)
                        ra15c1 = vPozicProtivnik15(iRowA, 1)
                        ra15c2 = vPozicProtivnik15(iRowA, 2)
                        ra15c6 = vPozicProtivnik15(iRowA, 6)
                        ra15c7 = vPozicProtivnik15(iRowA, 7)
                        ra15c3 = vPozicProtivnik15(iRowA, 3)
                        ' Row A qualifies only when its column 3 is outside the 24-row's column
                        ' pair {r24c2, r24c3}.
                        If r24c2 <> ra15c3 And r24c3 <> ra15c3 Then
                            ' The second scan restarts at row 0, so each qualifying pair is met in
                            ' both orders. A row paired with itself is rejected below, because
                            ' rb15c3 then equals ra15c3.
                            For iRowB = 0 To vNumPozicProtivnik15 - 1
                                vPos1_1 = vPozicProtivnik15(iRowB, 0)
                                Select Case vPos1_1
                                    Case r24c0
                                        rb15c0 = vPozicProtivnik15(iRowB, 0)
                                        rb15c1 = vPozicProtivnik15(iRowB, 1)
                                        rb15c2 = vPozicProtivnik15(iRowB, 2)
                                        rb15c6 = vPozicProtivnik15(iRowB, 6)
                                        rb15c7 = vPozicProtivnik15(iRowB, 7)
                                        rb15c3 = vPozicProtivnik15(iRowB, 3)
                                        ' Worked example: with r24c2 = 10, r24c3 = 11 and ra15c3 =
                                        ' 12, a row B with column 3 = 13 passes. A value of 12, 10
                                        ' or 11 fails.
                                        If rb15c3 <> ra15c3 And r24c2 <> rb15c3 And r24c3 <> rb15c3 Then
                                            ' The count depends only on r24c0 and Protivnik, not
                                            ' on row B, so every qualifying B for the same key
                                            ' gets the same value. A key that fails here is
                                            ' retested for each further pair before the scan moves
                                            ' on.
                                            vCount = f2.fCountSymbolsInRadius(r24c0, 1, Protivnik)
                                            If vCount >= 4 Then
                                                ' The shared key itself becomes the chosen cell, and
                                                ' Exit Sub stops all three loops at this first hit.
                                                vPozicIgrok = r24c0
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                End Select
                            Next iRowB
                        End If
                End Select
            Next iRowA
        Next iRow24
    End Sub
    ''' <summary>
    ''' Runs the same two-row search as f3_2_2_Overlapping_2, then replaces the radius count with a
    ''' third scan of vPozicIgrok15. The chosen cell is the 24-row's column 1 rather than its key.
    ''' The first vPozicIgrok15 row keyed by that cell whose columns 1, 2, 6 and 7 all give False
    ''' from fAdvantage_loss ends the search.
    ''' </summary>
    Private Sub f3_2_2_Overlapping()
        Dim iRow24 As Integer, iRowA As Integer, iRowB As Integer, iRowIg As Integer
        Dim r24c0 As Integer, r24c1 As Integer, r24c2 As Integer, r24c3 As Integer, r24c4 As Integer, r24c5 As Integer
        Dim ra15c0 As Integer, ra15c1 As Integer, ra15c2 As Integer, ra15c3 As Integer, ra15c6 As Integer, ra15c7 As Integer
        Dim rb15c0 As Integer, rb15c1 As Integer, rb15c2 As Integer, rb15c3 As Integer, rb15c6 As Integer, rb15c7 As Integer
        Dim rIg15c0 As Integer, rIg15c1 As Integer, rIg15c2 As Integer, rIg15c3 As Integer, rIg15c6 As Integer, rIg15c7 As Integer
        For iRow24 = 0 To vNumPozicProtivnik24 - 1
            r24c1 = vPozicProtivnik24(iRow24, 1)
            r24c4 = vPozicProtivnik24(iRow24, 4)
            r24c5 = vPozicProtivnik24(iRow24, 5)
            r24c2 = vPozicProtivnik24(iRow24, 2)
            r24c3 = vPozicProtivnik24(iRow24, 3)
            r24c0 = vPozicProtivnik24(iRow24, 0)
            For iRowA = 0 To vNumPozicProtivnik15 - 1
                vPos1_1 = vPozicProtivnik15(iRowA, 0)
                Select Case vPos1_1
                    Case r24c0
                        ra15c0 = vPozicProtivnik15(iRowA, 0)
                        ra15c1 = vPozicProtivnik15(iRowA, 1)
                        ra15c2 = vPozicProtivnik15(iRowA, 2)
                        ra15c6 = vPozicProtivnik15(iRowA, 6)
                        ra15c7 = vPozicProtivnik15(iRowA, 7)
                        ra15c3 = vPozicProtivnik15(iRowA, 3)
                        ' The column-3 tests here and on the next level match
                        ' f3_2_2_Overlapping_2, so both routines accept the same row pairs before
                        ' their final tests differ.
                        If r24c2 <> ra15c3 And r24c3 <> ra15c3 Then
                            For iRowB = 0 To vNumPozicProtivnik15 - 1
                                vPos1_1 = vPozicProtivnik15(iRowB, 0)
                                Select Case vPos1_1
                                    Case r24c0
                                        rb15c0 = vPozicProtivnik15(iRowB, 0)
                                        rb15c1 = vPozicProtivnik15(iRowB, 1)
                                        rb15c2 = vPozicProtivnik15(iRowB, 2)
                                        rb15c6 = vPozicProtivnik15(iRowB, 6)
                                        rb15c7 = vPozicProtivnik15(iRowB, 7)
                                        rb15c3 = vPozicProtivnik15(iRowB, 3)
                                        If rb15c3 <> ra15c3 And r24c2 <> rb15c3 And r24c3 <> rb15c3 Then
                                            ' This scan runs again for every qualifying B row, so
                                            ' a vPozicIgrok15 row that fails is retested until a
                                            ' later pair or key succeeds.
                                            For iRowIg = 0 To vNumPozicIgrok15 - 1
                                                vPos1_1 = vPozicIgrok15(iRowIg, 0)
                                                ' The lookup is keyed by r24c1, a cell of the
                                                ' opponent row, not by its key r24c0.
                                                Select Case vPos1_1
                                                    Case r24c1
                                                        rIg15c0 = vPozicIgrok15(iRowIg, 0)
                                                        rIg15c1 = vPozicIgrok15(iRowIg, 1)
                                                        rIg15c2 = vPozicIgrok15(iRowIg, 2)
                                                        rIg15c6 = vPozicIgrok15(iRowIg, 6)
                                                        rIg15c7 = vPozicIgrok15(iRowIg, 7)
                                                        rIg15c3 = vPozicIgrok15(iRowIg, 3)
                                                        ' VB's And does not short-circuit, so all four
                                                        ' fAdvantage_loss calls run even after one returns
                                                        ' True. The row is accepted only when every call
                                                        ' returns False.
                                                        If f2.fAdvantage_loss(rIg15c1) = False And f2.fAdvantage_loss(rIg15c2) = False And f2.fAdvantage_loss(rIg15c6) = False And f2.fAdvantage_loss(rIg15c7) = False Then
                                                            ' The result is the 24-row's column 1. The rIg15
                                                            ' values serve only in the test above.
                                                            vPozicIgrok = r24c1
                                                            vFlag3 = 1
                                                            Exit Sub
                                                        End If
                                                End Select
                                            Next iRowIg
                                        End If
                                End Select
                            Next iRowB
                        End If
                End Select
            Next iRowA
        Next iRow24
    End Sub
    ''' <summary>
    ''' Reports through the ByRef vFlag1 whether some vPozicProtivnik24 row and a vPozicProtivnik15
    ''' row with the same key pass the fAdvantage_prize_4Z tests and the column-3 test. On success
    ''' vFlag1 becomes 1 and the routine returns at once. Otherwise the caller's variable is left
    ''' unchanged, and vPozicIgrok and vFlag3 are never touched here.
    ''' </summary>
    Private Sub f3Protivnik_2Protivnik(ByRef vFlag1 As Integer)
        Dim iRow24 As Integer, iRow15 As Integer
        Dim r24c0 As Integer, r24c1 As Integer, r24c2 As Integer, r24c3 As Integer, r24c4 As Integer, r24c5 As Integer
        Dim r15c0 As Integer, r15c1 As Integer, r15c2 As Integer, r15c3 As Integer, r15c6 As Integer, r15c7 As Integer
        For iRow24 = 0 To vNumPozicProtivnik24 - 1
            r24c1 = vPozicProtivnik24(iRow24, 1)
            r24c4 = vPozicProtivnik24(iRow24, 4)
            r24c5 = vPozicProtivnik24(iRow24, 5)
            r24c2 = vPozicProtivnik24(iRow24, 2)
            r24c3 = vPozicProtivnik24(iRow24, 3)
            r24c0 = vPozicProtivnik24(iRow24, 0)
            ' The 24-row's columns 1, 4 and 5 must all give False before any 15-row is scanned.
            ' All three calls run, because And evaluates both sides.
            If f2.fAdvantage_prize_4Z(r24c1) = False And f2.fAdvantage_prize_4Z(r24c4) = False And f2.fAdvantage_prize_4Z(r24c5) = False Then
                For iRow15 = 0 To vNumPozicProtivnik15 - 1
                    vPos1_1 = vPozicProtivnik15(iRow15, 0)
                    Select Case vPos1_1
                        Case r24c0
                            r15c0 = vPozicProtivnik15(iRow15, 0)
                            r15c1 = vPozicProtivnik15(iRow15, 1)
                            r15c2 = vPozicProtivnik15(iRow15, 2)
                            r15c6 = vPozicProtivnik15(iRow15, 6)
                            r15c7 = vPozicProtivnik15(iRow15, 7)
                            r15c3 = vPozicProtivnik15(iRow15, 3)
                            ' Worked example: with r24c2 = 3 and r24c3 = 4, a 15-row with column 3
                            ' = 5 passes this part, while 3 or 4 fails. Its columns 1, 2, 6 and 7
                            ' must then also give False.
                            If r15c3 <> r24c2 And r15c3 <> r24c3 And f2.fAdvantage_prize_4Z(r15c1) = False And f2.fAdvantage_prize_4Z(r15c2) = False And f2.fAdvantage_prize_4Z(r15c6) = False And f2.fAdvantage_prize_4Z(r15c7) = False Then
                                vFlag1 = 1
                                Exit Sub
                            End If
                    End Select
                Next iRow15
            End If
        Next iRow24
    End Sub
    ''' <summary>
    ''' Searches a chain of three tables: a 27-row, a 24-row keyed by the 27-row's key, a 15-row
    ''' keyed by either of the 27-row's columns 1 and 2, and a second 24-row keyed by either of that
    ''' 15-row's columns 1 and 2. Each link must avoid the cells named by the others and pass a
    ''' per-side test. n = 2 walks the Igrok tables with fAdvantage_loss, and n = 1 walks the
    ''' Protivnik tables with fAdvantage_prize_4Z. Any other n does nothing.
    ''' </summary>
    Private Sub fCombo66(ByVal n As Integer)
        Dim vPair24 As Integer, vPair15 As Integer
        Dim vFound1 As Integer, vFound2 As Integer
        Dim i27 As Integer, i24 As Integer, i15 As Integer, j24 As Integer
        Dim r27c0 As Integer, r27c1 As Integer, r27c2 As Integer, r27c3 As Integer, r27c4 As Integer
        Dim ra24c0 As Integer, ra24c1 As Integer, ra24c2 As Integer, ra24c3 As Integer, ra24c4 As Integer, ra24c5 As Integer
        Dim r15c0 As Integer, r15c1 As Integer, r15c2 As Integer, r15c3 As Integer, r15c6 As Integer, r15c7 As Integer
        Dim rb24c0 As Integer, rb24c1 As Integer, rb24c2 As Integer, rb24c3 As Integer, rb24c4 As Integer, rb24c5 As Integer
        If n = 2 Then
            For i27 = 0 To vNumPozicIgrok27 - 1
                ' The five 27-row columns are read once per row. Column 0 links to the first
                ' 24-row, columns 1 and 2 link to 15-rows, and columns 3 and 4 are cells the
                ' 24-rows must avoid.
                r27c0 = vPozicIgrok27(i27, 0)
                r27c1 = vPozicIgrok27(i27, 1)
                r27c2 = vPozicIgrok27(i27, 2)
                r27c3 = vPozicIgrok27(i27, 3)
                r27c4 = vPozicIgrok27(i27, 4)
                For i24 = 0 To vNumPozicIgrok24 - 1
                    vPos1_1 = vPozicIgrok24(i24, 0)
                    Select Case vPos1_1
                        Case r27c0
                            ra24c1 = vPozicIgrok24(i24, 1)
                            ra24c4 = vPozicIgrok24(i24, 4)
                            ra24c5 = vPozicIgrok24(i24, 5)
                            ra24c2 = vPozicIgrok24(i24, 2)
                            ra24c3 = vPozicIgrok24(i24, 3)
                            ra24c0 = vPozicIgrok24(i24, 0)
                            ' Neither r27c3 nor r27c4 may equal the first 24-row's column 2 or 3,
                            ' and that row's columns 1, 4 and 5 must all give False from
                            ' fAdvantage_loss.
                            If r27c3 <> ra24c2 And r27c3 <> ra24c3 And r27c4 <> ra24c2 And r27c4 <> ra24c3 And f2.fAdvantage_loss(ra24c1) = False And f2.fAdvantage_loss(ra24c4) = False And f2.fAdvantage_loss(ra24c5) = False Then
                                For i15 = 0 To vNumPozicIgrok15 - 1
                                    vPos1_1 = vPozicIgrok15(i15, 0)
                                    Select Case vPos1_1
                                        ' A Case with two values matches a 15-row keyed by either
                                        ' r27c1 or r27c2, so one 27-row can yield two branches.
                                        Case r27c1, r27c2
                                            r15c0 = vPozicIgrok15(i15, 0)
                                            r15c1 = vPozicIgrok15(i15, 1)
                                            r15c2 = vPozicIgrok15(i15, 2)
                                            r15c6 = vPozicIgrok15(i15, 6)
                                            r15c7 = vPozicIgrok15(i15, 7)
                                            r15c3 = vPozicIgrok15(i15, 3)
                                            If r15c3 <> r27c3 And r15c3 <> r27c4 And f2.fAdvantage_loss(r15c6) = False And f2.fAdvantage_loss(r15c7) = False Then
                                                ' vFound1 is reset for each 15-row, so the If on the
                                                ' next line always passes and exists only to mirror
                                                ' the second test.
                                                vFound1 = 0
                                                If vFound1 = 0 Then
                                                    ' vPair15 is the partner of the matched key.
                                                    ' Example: with r27c1 = 7 and r27c2 = 8, a key of 8
                                                    ' gives vPair15 = 7. If r27c1 equals r27c2, this
                                                    ' first branch wins and the partner is the same
                                                    ' cell.
                                                    If vPos1_1 = r27c1 Then
                                                        vPair15 = r27c2
                                                        vFound1 = 1
                                                    End If
                                                End If
                                                If vFound1 = 0 Then
                                                    If vPos1_1 = r27c2 Then
                                                        vPair15 = r27c1
                                                        vFound1 = 1
                                                    End If
                                                End If
                                                If vFound1 = 1 Then
                                                    If f2.fAdvantage_loss(vPair15) = False Then
                                                        ' This scan overwrites vPos1_1 with each 24-row key.
                                                        ' The enclosing Select Case has already been
                                                        ' decided, so the i15 loop is unaffected, and it
                                                        ' reloads vPos1_1 on its next pass.
                                                        For j24 = 0 To vNumPozicIgrok24 - 1
                                                            vPos1_1 = vPozicIgrok24(j24, 0)
                                                            Select Case vPos1_1
                                                                Case r15c1, r15c2
                                                                    rb24c1 = vPozicIgrok24(j24, 1)
                                                                    rb24c4 = vPozicIgrok24(j24, 4)
                                                                    rb24c5 = vPozicIgrok24(j24, 5)
                                                                    rb24c2 = vPozicIgrok24(j24, 2)
                                                                    rb24c3 = vPozicIgrok24(j24, 3)
                                                                    rb24c0 = vPozicIgrok24(j24, 0)
                                                                    ' And binds tighter than Or, so this reads (c2 = c2
                                                                    ' And c3 = c3) Or (c2 = c3 And c3 = c2). The empty
                                                                    ' Then branch skips a second 24-row whose column-2/3
                                                                    ' pair equals the first row's pair in either order,
                                                                    ' so (5, 9) against (9, 5) is skipped.
                                                                    If ra24c2 = rb24c2 And ra24c3 = rb24c3 Or ra24c2 = rb24c3 And ra24c3 = rb24c2 Then
                                                                    Else
                                                                        ' The second 24-row's columns 1, 4 and 5 must avoid
                                                                        ' vPair15, and its columns 2 and 3 must avoid the
                                                                        ' cells r15c3, r27c3 and r27c4. Its columns 1, 4 and
                                                                        ' 5 must also each give False from fAdvantage_loss.
                                                                        If rb24c1 <> vPair15 And rb24c4 <> vPair15 And rb24c5 <> vPair15 And r15c3 <> rb24c2 And r15c3 <> rb24c3 And r27c3 <> rb24c2 And r27c3 <> rb24c3 And r27c4 <> rb24c2 And r27c4 <> rb24c3 And f2.fAdvantage_loss(rb24c1) = False And f2.fAdvantage_loss(rb24c4) = False And f2.fAdvantage_loss(rb24c5) = False Then
                                                                            vFound2 = 0
                                                                            If vFound2 = 0 Then
                                                                                ' vPair24 gets the other of the 15-row's columns 1
                                                                                ' and 2, chosen from the j24 key in the same way as
                                                                                ' vPair15.
                                                                                If vPos1_1 = r15c1 Then
                                                                                    vPair24 = r15c2
                                                                                    vFound2 = 1
                                                                                End If
                                                                            End If
                                                                            If vFound2 = 0 Then
                                                                                If vPos1_1 = r15c2 Then
                                                                                    vPair24 = r15c1
                                                                                    vFound2 = 1
                                                                                End If
                                                                            End If
                                                                            If vFound2 = 1 Then
                                                                                ' vPos1_1 here holds the j24 key, which is r15c1 or
                                                                                ' r15c2. That cell is passed, together with n, to
                                                                                ' fCourseIsResolved.
                                                                                If f2.fAdvantage_loss(vPair24) = False And f2.fCourseIsResolved(vPos1_1, n) Then
                                                                                    ' The chosen cell is the last link of the chain, not
                                                                                    ' the 27-row's key.
                                                                                    vPozicIgrok = vPos1_1
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next j24
                                                    End If
                                                End If
                                            End If
                                    End Select
                                Next i15
                            End If
                    End Select
                Next i24
            Next i27
        End If
        ' This block mirrors the n = 2 block on the Protivnik tables. Every fAdvantage_loss test
        ' becomes fAdvantage_prize_4Z, and an extra check is made before the final test.
        If n = 1 Then
            For i27 = 0 To vNumPozicProtivnik27 - 1
                r27c0 = vPozicProtivnik27(i27, 0)
                r27c1 = vPozicProtivnik27(i27, 1)
                r27c2 = vPozicProtivnik27(i27, 2)
                r27c3 = vPozicProtivnik27(i27, 3)
                r27c4 = vPozicProtivnik27(i27, 4)
                For i24 = 0 To vNumPozicProtivnik24 - 1
                    vPos1_1 = vPozicProtivnik24(i24, 0)
                    Select Case vPos1_1
                        Case r27c0
                            ra24c1 = vPozicProtivnik24(i24, 1)
                            ra24c4 = vPozicProtivnik24(i24, 4)
                            ra24c5 = vPozicProtivnik24(i24, 5)
                            ra24c2 = vPozicProtivnik24(i24, 2)
                            ra24c3 = vPozicProtivnik24(i24, 3)
                            ra24c0 = vPozicProtivnik24(i24, 0)
                            ' The same cell-avoidance rules as in the n = 2 block apply, with the
                            ' first 24-row's columns 1, 4 and 5 tested through
                            ' fAdvantage_prize_4Z.
                            If r27c3 <> ra24c2 And r27c3 <> ra24c3 And r27c4 <> ra24c2 And r27c4 <> ra24c3 And f2.fAdvantage_prize_4Z(ra24c1) = False And f2.fAdvantage_prize_4Z(ra24c4) = False And f2.fAdvantage_prize_4Z(ra24c5) = False Then
                                For i15 = 0 To vNumPozicProtivnik15 - 1
                                    vPos1_1 = vPozicProtivnik15(i15, 0)
                                    Select Case vPos1_1
                                        Case r27c1, r27c2
                                            r15c0 = vPozicProtivnik15(i15, 0)
                                            r15c1 = vPozicProtivnik15(i15, 1)
                                            r15c2 = vPozicProtivnik15(i15, 2)
                                            r15c6 = vPozicProtivnik15(i15, 6)
                                            r15c7 = vPozicProtivnik15(i15, 7)
                                            r15c3 = vPozicProtivnik15(i15, 3)
                                            If r15c3 <> r27c3 And r15c3 <> r27c4 And f2.fAdvantage_prize_4Z(r15c6) = False And f2.fAdvantage_prize_4Z(r15c7) = False Then
                                                vFound1 = 0
                                                If vFound1 = 0 Then
                                                    If vPos1_1 = r27c1 Then
                                                        vPair15 = r27c2
                                                        vFound1 = 1
                                                    End If
                                                End If
                                                If vFound1 = 0 Then
                                                    If vPos1_1 = r27c2 Then
                                                        vPair15 = r27c1
                                                        vFound1 = 1
                                                    End If
                                                End If
                                                If vFound1 = 1 Then
                                                    ' The partner cell vPair15 must give False before
                                                    ' the second 24-row is searched. If it does not,
                                                    ' every j24 row for this 15-row is skipped.
                                                    If f2.fAdvantage_prize_4Z(vPair15) = False Then
                                                        For j24 = 0 To vNumPozicProtivnik24 - 1
                                                            vPos1_1 = vPozicProtivnik24(j24, 0)
                                                            Select Case vPos1_1
                                                                Case r15c1, r15c2
                                                                    rb24c1 = vPozicProtivnik24(j24, 1)
                                                                    rb24c4 = vPozicProtivnik24(j24, 4)
                                                                    rb24c5 = vPozicProtivnik24(j24, 5)
                                                                    rb24c2 = vPozicProtivnik24(j24, 2)
                                                                    rb24c3 = vPozicProtivnik24(j24, 3)
                                                                    rb24c0 = vPozicProtivnik24(j24, 0)
                                                                    ' Rows whose column-2/3 pair matches the first
                                                                    ' 24-row's pair in either order are skipped here as
                                                                    ' well.
                                                                    If ra24c2 = rb24c2 And ra24c3 = rb24c3 Or ra24c2 = rb24c3 And ra24c3 = rb24c2 Then
                                                                    Else
                                                                        If rb24c1 <> vPair15 And rb24c4 <> vPair15 And rb24c5 <> vPair15 And r15c3 <> rb24c2 And r15c3 <> rb24c3 And r27c3 <> rb24c2 And r27c3 <> rb24c3 And r27c4 <> rb24c2 And r27c4 <> rb24c3 And f2.fAdvantage_prize_4Z(rb24c1) = False And f2.fAdvantage_prize_4Z(rb24c4) = False And f2.fAdvantage_prize_4Z(rb24c5) = False Then
                                                                            vFound2 = 0
                                                                            If vFound2 = 0 Then
                                                                                If vPos1_1 = r15c1 Then
                                                                                    vPair24 = r15c2
                                                                                    vFound2 = 1
                                                                                End If
                                                                            End If
                                                                            If vFound2 = 0 Then
                                                                                If vPos1_1 = r15c2 Then
                                                                                    vPair24 = r15c1
                                                                                    vFound2 = 1
                                                                                End If
                                                                            End If
                                                                            If vFound2 = 1 Then
                                                                                If f2.fAdvantage_prize_4Z(vPair24) = False Then
                                                                                    ' Before the usual result is tried, this check can
                                                                                    ' pick the 27-row's key when Igrok equals "0" and
                                                                                    ' the two calls on rb24c1 give True and False. And
                                                                                    ' does not short-circuit, so both calls run whatever
                                                                                    ' Igrok holds. Option Strict Off lets Igrok be
                                                                                    ' compared with the string "0" without an explicit
                                                                                    ' conversion.
                                                                                    If Igrok = "0" And f2.fCheck_Mass33DaggerProtivnik(rb24c1) And f2.fCourseIsResolved_2(rb24c1, n) = False Then
                                                                                        ' This branch returns r27c0, the head of the chain,
                                                                                        ' instead of the j24 key chosen below.
                                                                                        vPozicIgrok = r27c0
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                    ' When the check above fails, the result falls back
                                                                                    ' to the same rule as n = 2: the j24 key is accepted
                                                                                    ' if fCourseIsResolved returns True for it with n.
                                                                                    If f2.fCourseIsResolved(vPos1_1, n) Then
                                                                                        vPozicIgrok = vPos1_1
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next j24
                                                    End If
                                                End If
                                            End If
                                    End Select
                                Next i15
                            End If
                    End Select
                Next i24
            Next i27
        End If
    End Sub
End Class
