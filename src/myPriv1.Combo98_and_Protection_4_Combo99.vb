' Both methods scan the two-dimensional position tables in myGlobalData for a cell that fits a
' chain of linked rows. On the first fit, each method writes that cell to
' myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns at once; if nothing fits, neither field
' is changed. fProtection_4_Combo99 links vPozicProtivnik20 rows to each other through a shared
' cell, using vPozicProtivnik30 as a membership list and a symbol count around the cell as a final
' gate. fCombo98 joins a row of a "27" table with two "15" rows and two "24" rows, on either the
' Igrok or the Protivnik tables as chosen by n. The two methods share only myGlobalData and
' vFlag3, and the shown code needs no call order between them.
Partial Public Class myPriv1


    ''' <summary>
    ''' Looks for a vPozicProtivnik20 row whose column 1 cell (i10) links, through a cell i22 from
    ''' its columns 3 to 5, to a second vPozicProtivnik20 row that also holds i22. The method stops
    ''' at the first i10 whose "." count within radius 3 reaches the threshold, and that i10 becomes
    ''' the result. The search runs row by row, so the earliest qualifying row of the table wins.
    ''' </summary>
    Private Sub fProtection_4_Combo99()
        Dim i0 As Integer
        Dim i1, i2, i3 As Integer
        Dim i4, i5 As Integer
        Dim i6 As Integer
        Dim i, f0 As Integer
        Dim i7, i8, i9 As Integer
        Dim i10, i11, i12 As Integer
        Dim i13, i14, i15 As Integer
        Dim i16, i17, i18 As Integer
        Dim i19, i20, i21 As Integer
        Dim i22, i23, i24 As Integer
        ' i25 is the minimum count that fCountSymbolsInRadius must return for a candidate to be
        ' taken, and i26 is only the start index of the outer loop.
        Dim i25 As Integer = 34
        Dim i26 As Integer = 0
        ' With a count of zero the loop body never runs, so the method returns without touching
        ' vPozicIgrok or vFlag3.
        For i0 = i26 To myGlobalData.vNumPozicProtivnik20 - 1
            ' Columns 0, 1, 3, 4 and 5 are read here; column 2 of this table is never used by this
            ' method.
            i7 = myGlobalData.vPozicProtivnik20(i0, 0)
            i10 = myGlobalData.vPozicProtivnik20(i0, 1)
            i13 = myGlobalData.vPozicProtivnik20(i0, 3)
            i16 = myGlobalData.vPozicProtivnik20(i0, 4)
            i19 = myGlobalData.vPozicProtivnik20(i0, 5)
            ' VB's And does not short-circuit, so fAdvantage_prize_4Z(i7) is called even when
            ' fPosRoundPos(i7, i10) is false. Use AndAlso only if neither call has side effects
            ' that the rest of the program relies on.
            If myGlobalData.f2.fPosRoundPos(i7, i10) And Not myGlobalData.f2.fAdvantage_prize_4Z(i7) Then
                ' h0 records whether a cell has already been chosen, so that only the first of
                ' i13, i16, i19 (in that order) that fPosRoundPos pairs with i10 is kept in i22.
                ' For example, if only i16 and i19 pass, i22 = i16.
                Dim h0 As Integer = 0
                If h0 = 0 Then
                    If myGlobalData.f2.fPosRoundPos(i10, i13) Then
                        i22 = i13
                        h0 = 1
                    End If
                End If
                If h0 = 0 Then
                    If myGlobalData.f2.fPosRoundPos(i10, i16) Then
                        i22 = i16
                        h0 = 1
                    End If
                End If
                If h0 = 0 Then
                    If myGlobalData.f2.fPosRoundPos(i10, i19) Then
                        i22 = i19
                        h0 = 1
                    End If
                End If
                ' If none of the three cells passes, i22 keeps whatever it held from an earlier
                ' row. It is read only inside this block, so that stale value is never used.
                If h0 = 1 Then
                    ' vPozicProtivnik30 is only tested on column 0 against i10, so it works as a
                    ' membership check. The inner search depends only on i10 and i22, so every
                    ' matching row repeats the same search.
                    For i1 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                        i8 = myGlobalData.vPozicProtivnik30(i1, 0)
                        If i8 = i10 Then
                            ' The inner scan covers the whole vPozicProtivnik20 table, including
                            ' row i0 itself, so a row can pair with itself when its own columns
                            ' meet the conditions below.
                            For i2 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                ' i8 is reused here for column 3 of the inner row. This is
                                ' harmless because the i8 = i10 test above runs before the inner
                                ' loop, and the next outer iteration reads i8 again.
                                i8 = myGlobalData.vPozicProtivnik20(i2, 3)
                                i14 = myGlobalData.vPozicProtivnik20(i2, 4)
                                i20 = myGlobalData.vPozicProtivnik20(i2, 5)
                                Dim B8 As Integer = i22
                                ' The inner row qualifies when i22 appears in any of its columns
                                ' 3, 4 or 5.
                                If B8 = i8 OrElse B8 = i14 OrElse B8 = i20 Then
                                    ' Only i11 and i17 from this row feed the test below; i3 and
                                    ' i6 come from the values already read into i8, i14 and i20.
                                    i11 = myGlobalData.vPozicProtivnik20(i2, 0)
                                    i17 = myGlobalData.vPozicProtivnik20(i2, 1)
                                    i23 = myGlobalData.vPozicProtivnik20(i2, 3)
                                    i5 = myGlobalData.vPozicProtivnik20(i2, 4)
                                    i4 = myGlobalData.vPozicProtivnik20(i2, 5)
                                    ' h1 takes the first column that equals i22 and puts the other
                                    ' two into i3 and i6. Example: columns 3..5 = 41, 50, 51 with
                                    ' i22 = 41 gives i3 = 50, i6 = 51. If i22 repeats in several
                                    ' columns, the earliest one decides which pair is taken.
                                    Dim h1 As Integer = 0
                                    If h1 = 0 Then
                                        If i22 = i8 Then
                                            i3 = i14
                                            i6 = i20
                                            h1 = 1
                                        End If
                                    End If
                                    If h1 = 0 Then
                                        If i22 = i14 Then
                                            i3 = i8
                                            i6 = i20
                                            h1 = 1
                                        End If
                                    End If
                                    If h1 = 0 Then
                                        If i22 = i20 Then
                                            i3 = i8
                                            i6 = i14
                                            h1 = 1
                                        End If
                                    End If
                                    If h1 = 1 Then
                                        ' All five conditions must hold: the inner row's columns 0
                                        ' and 1 pair up, i22 pairs with both of the other cells,
                                        ' the outer i10 pairs with the inner i17, and i17 fails
                                        ' fAdvantage_prize_4Z. Every call is evaluated because And
                                        ' does not short-circuit.
                                        If myGlobalData.f2.fPosRoundPos(i11, i17) And myGlobalData.f2.fPosRoundPos(i22, i3) And myGlobalData.f2.fPosRoundPos(i22, i6) And myGlobalData.f2.fPosRoundPos(i10, i17) And Not myGlobalData.f2.fAdvantage_prize_4Z(i17) Then
                                            ' The count is taken around the outer row's cell i10,
                                            ' not around any cell of the inner row.
                                            i15 = myGlobalData.f2.fCountSymbolsInRadius(i10, 3, ".")
                                            ' The comparison is >=, so a count of exactly 34 is
                                            ' accepted and 33 is rejected.
                                            If i15 >= i25 Then
                                                ' The stored result is i10 from the outer row. Exit
                                                ' Sub stops all loops, so later rows are never
                                                ' tried.
                                                myGlobalData.vPozicIgrok = i10
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Next
    End Sub 'fProtection_4_Combo99

    ''' <summary>
    ''' Searches a five-column "27" row (cells i10, i13, i16 and exclusions i19, i22) for a chain: a
    ''' "15" row keyed on i10, a second "15" row keyed on i13 or i16, and two "24" rows keyed on the
    ''' other of those two cells. On success the shared key of the "24" rows is the result. n = 2
    ''' searches the Igrok tables and uses fAdvantage_loss as the rejecting test; n = 1 searches the
    ''' Protivnik tables with fAdvantage_prize_4Z. Any other n returns without doing anything.
    ''' </summary>
    Private Sub fCombo98(ByVal n As Integer)
        Dim i0, i1, i2 As Integer
        Dim i3, i4 As Integer
        Dim i5, i6 As Integer
        Dim i7 As Integer
        Dim i, f0, f1 As Integer
        Dim i8, i9, i10 As Integer
        Dim i11, i12, i13 As Integer
        Dim i14, i15 As Integer
        Dim i16, i17, i18 As Integer
        Dim i19, i20 As Integer
        Dim i21, i22, i23 As Integer
        Dim i24, i25, i26 As Integer
        Dim i27, i28 As Integer
        Dim i29, i30, i31 As Integer
        Dim i32, i33 As Integer
        Dim i34 As Integer
        Dim i35, i36 As Integer
        Dim i37, i38 As Integer
        Dim i39, i40, i41 As Integer
        Dim i42 As Integer
        Dim i43, i44, i45 As Integer
        Dim i46 As Integer
        Dim i47, i48 As Integer



        ' This branch runs before the n = 1 branch, but the two conditions exclude each other, so
        ' only one of them ever runs.
        If n = 2 Then
            Dim i1j As Integer = 0
            ' Each vPozicIgrok27 row gives i10 (the key for the first "15" row), i13 and i16
            ' (candidate keys for the second "15" row), and i19 and i22, which the column 3 cells
            ' of the later rows must not equal.
            For i0 = i1j To myGlobalData.vNumPozicIgrok27 - 1
                i10 = myGlobalData.vPozicIgrok27(i0, 0)
                i13 = myGlobalData.vPozicIgrok27(i0, 1)
                i16 = myGlobalData.vPozicIgrok27(i0, 2)
                i19 = myGlobalData.vPozicIgrok27(i0, 3)
                i22 = myGlobalData.vPozicIgrok27(i0, 4)
                ' The If 1 = 1 wrappers in this method are always true, so their blocks always
                ' run.
                If 1 = 1 Then
                    Dim j0 As Integer = 0
                    ' First "15" row: its column 0 must equal i10. Columns 1 and 2 (i17, i20) are
                    ' matched later against the first "24" row, and columns 6 and 7 are screened
                    ' by fAdvantage_loss.
                    For i1 = j0 To myGlobalData.vNumPozicIgrok15 - 1
                        i11 = myGlobalData.vPozicIgrok15(i1, 0)
                        If i11 = i10 Then
                            i14 = myGlobalData.vPozicIgrok15(i1, 0)
                            i17 = myGlobalData.vPozicIgrok15(i1, 1)
                            i20 = myGlobalData.vPozicIgrok15(i1, 2)
                            i39 = myGlobalData.vPozicIgrok15(i1, 6)
                            i42 = myGlobalData.vPozicIgrok15(i1, 7)
                            i7 = myGlobalData.vPozicIgrok15(i1, 3)
                            ' The row's column 3 cell i7 must differ from both excluded cells, and
                            ' neither column 6 nor column 7 may pass fAdvantage_loss. And
                            ' evaluates all four parts.
                            If i7 <> i19 And i7 <> i22 And Not myGlobalData.f2.fAdvantage_loss(i39) And Not myGlobalData.f2.fAdvantage_loss(i42) Then
                                If 1 = 1 Then
                                    Dim j2 As Integer = 0
                                    ' Second "15" row: its column 0 must be i13 or i16. This may
                                    ' be the same row as i1, if it also meets the tests below.
                                    For i2 = j2 To myGlobalData.vNumPozicIgrok15 - 1
                                        ' f1 is reused at three loop levels; each level reads it
                                        ' right after its own assignment. The copy k2 is only used
                                        ' in the key test.
                                        f1 = myGlobalData.vPozicIgrok15(i2, 0)
                                        Dim k2 As Integer = f1
                                        If k2 = i13 OrElse k2 = i16 Then
                                            i12 = myGlobalData.vPozicIgrok15(i2, 0)
                                            i18 = myGlobalData.vPozicIgrok15(i2, 1)
                                            i21 = myGlobalData.vPozicIgrok15(i2, 2)
                                            i40 = myGlobalData.vPozicIgrok15(i2, 6)
                                            i43 = myGlobalData.vPozicIgrok15(i2, 7)
                                            i8 = myGlobalData.vPozicIgrok15(i2, 3)
                                            ' i8 must differ from i7 and from both excluded cells,
                                            ' so the two "15" rows have distinct column 3 cells.
                                            If i7 <> i8 And i8 <> i19 And i8 <> i22 And Not myGlobalData.f2.fAdvantage_loss(i40) And Not myGlobalData.f2.fAdvantage_loss(i43) Then
                                                ' h3 sets i15 to the other key of the pair. Example:
                                                ' i13 = 12, i16 = 30 and f1 = 12 gives i15 = 30. If
                                                ' i13 = i16, the first test wins and i15 equals
                                                ' both. Because the row was chosen by f1 = i13 or f1
                                                ' = i16, h3 always ends as 1 here.
                                                Dim h3 As Integer = 0
                                                If h3 = 0 Then
                                                    If f1 = i13 Then
                                                        i15 = i16
                                                        h3 = 1
                                                    End If
                                                End If
                                                If h3 = 0 Then
                                                    If f1 = i16 Then
                                                        i15 = i13
                                                        h3 = 1
                                                    End If
                                                End If
                                                If h3 = 1 Then
                                                    If 1 = 1 Then
                                                        Dim j3 As Integer = 0
                                                        ' First "24" row: its column 0 must equal i15.
                                                        ' Column 1 (i9) is kept for the final match, columns
                                                        ' 4 and 5 (i25, i29) link back to the first "15"
                                                        ' row, and columns 2 and 3 (i36, i41) define the
                                                        ' pair the second "24" row must repeat.
                                                        For i3 = j3 To myGlobalData.vNumPozicIgrok24 - 1
                                                            f1 = myGlobalData.vPozicIgrok24(i3, 0)
                                                            If f1 = i15 Then
                                                                i9 = myGlobalData.vPozicIgrok24(i3, 1)
                                                                i25 = myGlobalData.vPozicIgrok24(i3, 4)
                                                                i29 = myGlobalData.vPozicIgrok24(i3, 5)
                                                                i36 = myGlobalData.vPozicIgrok24(i3, 2)
                                                                i41 = myGlobalData.vPozicIgrok24(i3, 3)
                                                                i44 = myGlobalData.vPozicIgrok24(i3, 0)
                                                                ' Both i36 and i41 must avoid the four cells already
                                                                ' used or excluded: i7, i8, i19 and i22.
                                                                If i7 <> i36 And i8 <> i36 And i36 <> i19 And i36 <> i22 And i7 <> i41 And i8 <> i41 And i41 <> i19 And i41 <> i22 Then
                                                                    ' h4 tests the four pairings in a fixed order and
                                                                    ' keeps the first one that matches: i25 = i17, i25 =
                                                                    ' i20, i29 = i17, then i29 = i20. It puts the
                                                                    ' unmatched "15" cell in i6 and the unmatched "24"
                                                                    ' cell in i38. Example: i17 = 5, i20 = 9, i25 = 9,
                                                                    ' i29 = 12 fails the first test and passes the
                                                                    ' second, giving i6 = 5 and i38 = 12.
                                                                    Dim h4 As Integer = 0
                                                                    If h4 = 0 Then
                                                                        If i25 = i17 Then
                                                                            i6 = i20
                                                                            i38 = i29
                                                                            h4 = 1
                                                                        End If
                                                                    End If
                                                                    If h4 = 0 Then
                                                                        If i25 = i20 Then
                                                                            i6 = i17
                                                                            i38 = i29
                                                                            h4 = 1
                                                                        End If
                                                                    End If
                                                                    If h4 = 0 Then
                                                                        If i29 = i17 Then
                                                                            i6 = i20
                                                                            i38 = i25
                                                                            h4 = 1
                                                                        End If
                                                                    End If
                                                                    If h4 = 0 Then
                                                                        If i29 = i20 Then
                                                                            i6 = i17
                                                                            i38 = i25
                                                                            h4 = 1
                                                                        End If
                                                                    End If
                                                                    If h4 = 1 Then
                                                                        ' Both h6 tests are identical, so the only
                                                                        ' requirement is that i38 equals column 1 of the
                                                                        ' second "15" row, and i4 then takes that row's
                                                                        ' column 2.
                                                                        Dim h6 As Integer = 0
                                                                        If h6 = 0 Then
                                                                            If i38 = i18 Then
                                                                                i4 = i21
                                                                                h6 = 1
                                                                            End If
                                                                        End If
                                                                        If h6 = 0 Then
                                                                            If i38 = i18 Then
                                                                                i4 = i21
                                                                                h6 = 1
                                                                            End If
                                                                        End If
                                                                        If h6 = 1 Then
                                                                            ' This check has to run before the next loop,
                                                                            ' because the loop reuses i6 as its counter and
                                                                            ' overwrites the cell value. The following i3
                                                                            ' iteration sets i6 again in the h4 block before
                                                                            ' reading it.
                                                                            If Not myGlobalData.f2.fAdvantage_loss(i6) And Not myGlobalData.f2.fAdvantage_loss(i4) Then
                                                                                Dim j6 As Integer = 0
                                                                                ' Second "24" row: same key i15, scanned over the
                                                                                ' whole table. This can be row i3 itself when its
                                                                                ' own cells satisfy the tests below.
                                                                                For i6 = j6 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                    f1 = myGlobalData.vPozicIgrok24(i6, 0)
                                                                                    If f1 = i15 Then
                                                                                        i27 = myGlobalData.vPozicIgrok24(i6, 1)
                                                                                        i31 = myGlobalData.vPozicIgrok24(i6, 4)
                                                                                        i34 = myGlobalData.vPozicIgrok24(i6, 5)
                                                                                        i45 = myGlobalData.vPozicIgrok24(i6, 2)
                                                                                        i46 = myGlobalData.vPozicIgrok24(i6, 3)
                                                                                        i47 = myGlobalData.vPozicIgrok24(i6, 0)
                                                                                        ' And binds tighter than Or, so this reads as ((i45
                                                                                        ' = i36 And i46 = i41) Or (i46 = i36 And i45 = i41))
                                                                                        ' And the two fAdvantage_loss tests. Columns 2 and 3
                                                                                        ' must hold the same pair as the first "24" row, in
                                                                                        ' either order.
                                                                                        If (i45 = i36 And i46 = i41 Or i46 = i36 And i45 = i41) And Not myGlobalData.f2.fAdvantage_loss(i31) And Not myGlobalData.f2.fAdvantage_loss(i34) Then
                                                                                            ' h7 accepts the row when the first "24" row's
                                                                                            ' column 1 cell i9 equals either column 4 or column
                                                                                            ' 5 of this row.
                                                                                            Dim h7 As Integer = 0
                                                                                            If h7 = 0 Then
                                                                                                If i9 = i31 Then h7 = 1
                                                                                            End If
                                                                                            If h7 = 0 Then
                                                                                                If i9 = i34 Then h7 = 1
                                                                                            End If
                                                                                            If h7 = 1 Then
                                                                                                If 1 = 1 Then
                                                                                                    ' f1 holds column 0 of the current "24" row, which
                                                                                                    ' equals i15 here. So the result is the other key
                                                                                                    ' from the "27" row, not a cell of the "15" rows.
                                                                                                    myGlobalData.vPozicIgrok = f1
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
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
                        End If
                    Next
                End If
            Next
        End If

        ' Same chain as the n = 2 branch, but over the vPozicProtivnik tables, with
        ' fAdvantage_prize_4Z as the rejecting test. Column roles, matching order and first-match
        ' rules are identical.
        If n = 1 Then
            Dim j7 As Integer = 0
            For i0 = j7 To myGlobalData.vNumPozicProtivnik27 - 1
                i10 = myGlobalData.vPozicProtivnik27(i0, 0)
                i13 = myGlobalData.vPozicProtivnik27(i0, 1)
                i16 = myGlobalData.vPozicProtivnik27(i0, 2)
                i19 = myGlobalData.vPozicProtivnik27(i0, 3)
                i22 = myGlobalData.vPozicProtivnik27(i0, 4)
                If 1 = 1 Then
                    Dim j8 As Integer = 0
                    For i1 = j8 To myGlobalData.vNumPozicProtivnik15 - 1
                        i11 = myGlobalData.vPozicProtivnik15(i1, 0)
                        If i11 = i10 Then
                            i14 = myGlobalData.vPozicProtivnik15(i1, 0)
                            i17 = myGlobalData.vPozicProtivnik15(i1, 1)
                            i20 = myGlobalData.vPozicProtivnik15(i1, 2)
                            i39 = myGlobalData.vPozicProtivnik15(i1, 6)
                            i42 = myGlobalData.vPozicProtivnik15(i1, 7)
                            i7 = myGlobalData.vPozicProtivnik15(i1, 3)
                            ' As in the other branch, i7 must avoid i19 and i22, and neither
                            ' column 6 nor column 7 of the first "15" row may pass
                            ' fAdvantage_prize_4Z.
                            If i7 <> i19 And i7 <> i22 And Not myGlobalData.f2.fAdvantage_prize_4Z(i39) And Not myGlobalData.f2.fAdvantage_prize_4Z(i42) Then
                                If 1 = 1 Then
                                    Dim j9 As Integer = 0
                                    For i2 = j9 To myGlobalData.vNumPozicProtivnik15 - 1
                                        f1 = myGlobalData.vPozicProtivnik15(i2, 0)
                                        Dim k9 As Integer = f1
                                        If k9 = i13 OrElse k9 = i16 Then
                                            i12 = myGlobalData.vPozicProtivnik15(i2, 0)
                                            i18 = myGlobalData.vPozicProtivnik15(i2, 1)
                                            i21 = myGlobalData.vPozicProtivnik15(i2, 2)
                                            i40 = myGlobalData.vPozicProtivnik15(i2, 6)
                                            i43 = myGlobalData.vPozicProtivnik15(i2, 7)
                                            i8 = myGlobalData.vPozicProtivnik15(i2, 3)
                                            If i7 <> i8 And i8 <> i19 And i8 <> i22 And Not myGlobalData.f2.fAdvantage_prize_4Z(i40) And Not myGlobalData.f2.fAdvantage_prize_4Z(i43) Then
                                                ' l1 gives i15 the other key of the i13/i16 pair,
                                                ' with the same tie rule as h3.
                                                Dim l1 As Integer = 0
                                                If l1 = 0 Then
                                                    If f1 = i13 Then
                                                        i15 = i16
                                                        l1 = 1
                                                    End If
                                                End If
                                                If l1 = 0 Then
                                                    If f1 = i16 Then
                                                        i15 = i13
                                                        l1 = 1
                                                    End If
                                                End If
                                                If l1 = 1 Then
                                                    If 1 = 1 Then
                                                        Dim j10 As Integer = 0
                                                        For i3 = j10 To myGlobalData.vNumPozicProtivnik24 - 1
                                                            f1 = myGlobalData.vPozicProtivnik24(i3, 0)
                                                            If f1 = i15 Then
                                                                i9 = myGlobalData.vPozicProtivnik24(i3, 1)
                                                                i25 = myGlobalData.vPozicProtivnik24(i3, 4)
                                                                i29 = myGlobalData.vPozicProtivnik24(i3, 5)
                                                                i36 = myGlobalData.vPozicProtivnik24(i3, 2)
                                                                i41 = myGlobalData.vPozicProtivnik24(i3, 3)
                                                                i44 = myGlobalData.vPozicProtivnik24(i3, 0)
                                                                If i7 <> i36 And i8 <> i36 And i36 <> i19 And i36 <> i22 And i7 <> i41 And i8 <> i41 And i41 <> i19 And i41 <> i22 Then
                                                                    ' l3 follows the same fixed order of four pairings
                                                                    ' as h4, so the earliest match decides i6 and i38.
                                                                    Dim l3 As Integer = 0
                                                                    If l3 = 0 Then
                                                                        If i25 = i17 Then
                                                                            i6 = i20
                                                                            i38 = i29
                                                                            l3 = 1
                                                                        End If
                                                                    End If
                                                                    If l3 = 0 Then
                                                                        If i25 = i20 Then
                                                                            i6 = i17
                                                                            i38 = i29
                                                                            l3 = 1
                                                                        End If
                                                                    End If
                                                                    If l3 = 0 Then
                                                                        If i29 = i17 Then
                                                                            i6 = i20
                                                                            i38 = i25
                                                                            l3 = 1
                                                                        End If
                                                                    End If
                                                                    If l3 = 0 Then
                                                                        If i29 = i20 Then
                                                                            i6 = i17
                                                                            i38 = i25
                                                                            l3 = 1
                                                                        End If
                                                                    End If
                                                                    If l3 = 1 Then
                                                                        ' Both l5 tests are identical, so i38 must equal
                                                                        ' i18.
                                                                        Dim l5 As Integer = 0
                                                                        If l5 = 0 Then
                                                                            If i38 = i18 Then
                                                                                i4 = i21
                                                                                l5 = 1
                                                                            End If
                                                                        End If
                                                                        If l5 = 0 Then
                                                                            If i38 = i18 Then
                                                                                i4 = i21
                                                                                l5 = 1
                                                                            End If
                                                                        End If
                                                                        If l5 = 1 Then
                                                                            ' As in the n = 2 branch, i6 is read here before the
                                                                            ' following loop reuses it as its counter.
                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(i6) And Not myGlobalData.f2.fAdvantage_prize_4Z(i4) Then
                                                                                Dim j12 As Integer = 0
                                                                                For i6 = j12 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                    f1 = myGlobalData.vPozicProtivnik24(i6, 0)
                                                                                    If f1 = i15 Then
                                                                                        i27 = myGlobalData.vPozicProtivnik24(i6, 1)
                                                                                        i31 = myGlobalData.vPozicProtivnik24(i6, 4)
                                                                                        i34 = myGlobalData.vPozicProtivnik24(i6, 5)
                                                                                        i45 = myGlobalData.vPozicProtivnik24(i6, 2)
                                                                                        i46 = myGlobalData.vPozicProtivnik24(i6, 3)
                                                                                        i47 = myGlobalData.vPozicProtivnik24(i6, 0)
                                                                                        ' Same precedence as in the n = 2 branch: the pair
                                                                                        ' (i36, i41) must reappear in columns 2 and 3 in
                                                                                        ' either order, and both columns 4 and 5 of this row
                                                                                        ' must fail fAdvantage_prize_4Z.
                                                                                        If (i45 = i36 And i46 = i41 Or i46 = i36 And i45 = i41) And Not myGlobalData.f2.fAdvantage_prize_4Z(i31) And Not myGlobalData.f2.fAdvantage_prize_4Z(i34) Then
                                                                                            Dim l7 As Integer = 0
                                                                                            If l7 = 0 Then
                                                                                                If i9 = i31 Then l7 = 1
                                                                                            End If
                                                                                            If l7 = 0 Then
                                                                                                If i9 = i34 Then l7 = 1
                                                                                            End If
                                                                                            If l7 = 1 Then
                                                                                                If 1 = 1 Then
                                                                                                    ' This branch also writes its result to
                                                                                                    ' myGlobalData.vPozicIgrok, even though it searched
                                                                                                    ' the Protivnik tables, and sets vFlag3 in the same
                                                                                                    ' way.
                                                                                                    myGlobalData.vPozicIgrok = f1
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Next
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
                        End If
                    Next
                End If
            Next
        End If
    End Sub

End Class
