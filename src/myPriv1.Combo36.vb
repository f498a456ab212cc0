' Two private search routines pick a cell for the move and report it by writing vPozicIgrok and
' setting vFlag3 to 1, then return at once. fCombo36 joins several prepared position tables (the
' 20, 15, 12 and 24 tables of either side) by matching cell values in their first columns, and
' screens every value it reads with a predicate from f2. f3Z_FineTuning crosses rows of
' vPozicIgrok27 with the list vPozicIgrok3 and accepts a cell by counting symbols around it. Both
' read only class state, so the tables and their vNum counts must be filled before either is
' called. When nothing matches, neither routine touches vPozicIgrok or vFlag3, so the caller sees
' whatever values they held before.
Partial Public Class myPriv1


#Region "Combo 3_6"

    ''' <summary>
    ''' n picks the side: 2 scans the Igrok tables and keeps a value only when fNotToLoseAdvantage
    ''' returns True, 1 scans the Protivnik tables and keeps a value only when fAdvantage_prize
    ''' returns False, and any other n does nothing. The first candidate reached in loop order j, i,
    ''' k1, k2, k3 wins, so reordering a loop or a table can change the chosen cell.
    ''' </summary>
    Private Sub fCombo36(ByVal n As Integer)

        If n = 2 Then
            ' With vNumPozicIgrok20 = 0 the loop body never runs and the method returns with no
            ' result. Column 0 is the key joined against the 15 table; column 1 is only screened.
            For j As Integer = 0 To vNumPozicIgrok20 - 1
                Dim v00, v01 As Integer
                v00 = vPozicIgrok20(j, 0)
                v01 = vPozicIgrok20(j, 1)
                ' Every screen in this branch calls fNotToLoseAdvantage with -1, -1, 0 as the last
                ' three arguments, except the 24-table screens further in, which pass column 2 as
                ' the second argument.
                If f2.fNotToLoseAdvantage(v01, -1, -1, 0) Then

                    For i As Integer = 0 To vNumPozicIgrok15 - 1
                        Dim v10, v11, vD1, vD2, vD3, vD4 As Integer
                        v10 = vPozicIgrok15(i, 0)
                        ' Only rows of vPozicIgrok15 whose column 0 equals the 20-table key take
                        ' part; the rest are skipped without any f2 call.
                        If v10 = v00 Then
                            v11 = v10
                            Dim v5c, v6c, v77a, v77b, v55 As Integer
                            ' Columns 1 and 2 are kept as the pair v6c and v77a used in the final
                            ' overlap test, column 3 tells this row apart from the second row,
                            ' columns 6 and 7 are screened, and column 8 feeds the "+" condition.
                            v5c = vPozicIgrok15(i, 0)
                            v6c = vPozicIgrok15(i, 1)
                            v77a = vPozicIgrok15(i, 2)
                            v77b = vPozicIgrok15(i, 6)
                            vD2 = vPozicIgrok15(i, 7)
                            v55 = vPozicIgrok15(i, 3)
                            vD1 = vPozicIgrok15(i, 8)

                            ' VB's And does not short-circuit, so both f2 calls run even when the
                            ' first returns False.
                            If f2.fNotToLoseAdvantage(v77b, -1, -1, 0) And f2.fNotToLoseAdvantage(vD2, -1, -1, 0) Then


                                For k1 As Integer = 0 To vNumPozicIgrok15 - 1
                                    Dim v5d, v20, v2c, v77c, v56 As Integer
                                    v5d = vPozicIgrok15(k1, 0)
                                    ' The same table is scanned a second time for another row with
                                    ' the same column 0 key.
                                    If v5d = v11 Then
                                        v20 = vPozicIgrok15(k1, 0)
                                        vD4 = vPozicIgrok15(k1, 1)
                                        v2c = vPozicIgrok15(k1, 2)
                                        v77c = vPozicIgrok15(k1, 6)
                                        vD3 = vPozicIgrok15(k1, 7)
                                        v56 = vPozicIgrok15(k1, 3)
                                        ' Requiring column 3 to differ also rules out pairing row
                                        ' i with itself, since that would compare a value with
                                        ' itself. Example: two rows keyed 40 with column 3 equal
                                        ' to 7 and 9 pass; since the loops are independent, both
                                        ' orders (i, k1) and (k1, i) are tried.
                                        If v55 <> v56 And f2.fNotToLoseAdvantage(v77c, -1, -1, 0) And f2.fNotToLoseAdvantage(vD3, -1, -1, 0) Then


                                            For k2 As Integer = 0 To vNumPozicIgrok12 - 1
                                                Dim v1c, v02, v0C, v0D, v0E, v0A, v55a, v55b, v32 As Integer
                                                v1c = vPozicIgrok12(k2, 0)
                                                ' A 12-table row joins when its column 0 equals
                                                ' either column 1 (vD4) or column 2 (v2c) of the
                                                ' second 15-table row.
                                                If v1c = vD4 Or v1c = v2c Then
                                                    v02 = vPozicIgrok12(k2, 0)
                                                    v0C = vPozicIgrok12(k2, 1)
                                                    v0D = vPozicIgrok12(k2, 2)
                                                    v0E = vPozicIgrok12(k2, 3)
                                                    v55a = vPozicIgrok12(k2, 4)
                                                    v55b = vPozicIgrok12(k2, 5)
                                                    v32 = vPozicIgrok12(k2, 8)
                                                    ' Igrok "0" always passes this part; "+" passes only
                                                    ' if column 8 of the first 15-table row or column 8
                                                    ' of this 12-table row equals 1; any other Igrok
                                                    ' value rejects every candidate.
                                                    If f2.fNotToLoseAdvantage(v55a, -1, -1, 0) And f2.fNotToLoseAdvantage(v55b, -1, -1, 0) And ((Igrok = "0") Or ((Igrok = "+") And ((vD1 = 1) Or (v32 = 1)))) Then
                                                        ' v0A becomes the member of the pair (vD4, v2c) that
                                                        ' v1c did not match. Example: vD4 = 12, v2c = 15,
                                                        ' v1c = 15 gives v0A = 12. If vD4 = v2c, the first
                                                        ' test wins and v0A equals both.
                                                        Dim v00single As Integer = 0
                                                        If v00single = 0 Then
                                                            If v1c = vD4 Then
                                                                v0A = v2c
                                                                v00single = 1
                                                            End If
                                                        End If
                                                        If v00single = 0 Then
                                                            If v1c = v2c Then
                                                                v0A = vD4
                                                                v00single = 1
                                                            End If
                                                        End If
                                                        ' The flag is always 1 at this point, because the
                                                        ' row was admitted only when v1c matched vD4 or v2c.
                                                        If v00single = 1 Then

                                                            If f2.fNotToLoseAdvantage(v0A, -1, -1, 0) Then
                                                                For k3 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                    ' v1c is reused here: from now on it holds column 0
                                                                    ' of the 24-table row, which is the candidate cell,
                                                                    ' not the 12-table key.
                                                                    v1c = vPozicIgrok24(k3, 0)
                                                                    ' The 24-table row joins when its column 0 equals
                                                                    ' one of the three cells in columns 1 to 3 of the
                                                                    ' 12-table row.
                                                                    If v1c = v0C Or v1c = v0D Or v1c = v0E Then

                                                                        Dim v55c, v77, v1a, v2b, v77d3, vEE, v04, v05, v06, v07 As Integer
                                                                        ' Columns 1, 4 and 5 are screened together with
                                                                        ' column 2 (v2b) as the second argument. Columns 0
                                                                        ' and 3 are read but not tested.
                                                                        v55c = vPozicIgrok24(k3, 1)
                                                                        v77 = vPozicIgrok24(k3, 4)
                                                                        v1a = vPozicIgrok24(k3, 5)
                                                                        v2b = vPozicIgrok24(k3, 2)
                                                                        v77d3 = vPozicIgrok24(k3, 3)
                                                                        vEE = vPozicIgrok24(k3, 0)


                                                                        If f2.fNotToLoseAdvantage(v55c, v2b, -1, 0) And f2.fNotToLoseAdvantage(v77, v2b, -1, 0) And f2.fNotToLoseAdvantage(v1a, v2b, -1, 0) Then

                                                                            ' v04 and v05 become the two triple members other
                                                                            ' than v1c. Example: v0C = 3, v0D = 8, v0E = 11 and
                                                                            ' v1c = 8 give v04 = 3, v05 = 11. If v1c appears
                                                                            ' more than once in the triple, the earliest column
                                                                            ' decides.
                                                                            Dim blFind As Integer = 0
                                                                            If blFind = 0 Then
                                                                                If v1c = v0C Then
                                                                                    v04 = v0D
                                                                                    v05 = v0E
                                                                                    blFind = 1
                                                                                End If
                                                                            End If
                                                                            If blFind = 0 Then
                                                                                If v1c = v0D Then
                                                                                    v04 = v0C
                                                                                    v05 = v0E
                                                                                    blFind = 1
                                                                                End If
                                                                            End If
                                                                            If blFind = 0 Then
                                                                                If v1c = v0E Then
                                                                                    v04 = v0C
                                                                                    v05 = v0D
                                                                                    blFind = 1
                                                                                End If
                                                                            End If

                                                                            ' blFind is always 1 here, because the row was
                                                                            ' admitted only when v1c matched one of the three.
                                                                            If blFind = 1 Then
                                                                                ' One of v04 and v05 must equal v6c or v77a of the
                                                                                ' first 15-table row. v06 becomes the other of v04
                                                                                ' and v05, and v07 the other of v6c and v77a. The
                                                                                ' order of the tests decides ties. Example: v04 = 3,
                                                                                ' v05 = 11, v6c = 20, v77a = 11: only the fourth
                                                                                ' test hits, giving v06 = 3 and v07 = 20.
                                                                                Dim blFind2 As Integer = 0
                                                                                If blFind2 = 0 Then
                                                                                    If v04 = v6c Then
                                                                                        v06 = v05
                                                                                        v07 = v77a
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 0 Then
                                                                                    If v04 = v77a Then
                                                                                        v06 = v05
                                                                                        v07 = v6c
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 0 Then
                                                                                    If v05 = v6c Then
                                                                                        v06 = v04
                                                                                        v07 = v77a
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 0 Then
                                                                                    If v05 = v77a Then
                                                                                        v06 = v04
                                                                                        v07 = v6c
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                ' With no overlap the 24-table row is dropped and
                                                                                ' the k3 scan goes on.
                                                                                If blFind2 = 1 Then
                                                                                    ' The two leftover cells are the last values
                                                                                    ' screened before the candidate is accepted.
                                                                                    If f2.fNotToLoseAdvantage(v06, -1, -1, 0) And f2.fNotToLoseAdvantage(v07, -1, -1, 0) Then
                                                                                        ' Exit Sub leaves all five loops at once, so no
                                                                                        ' later candidate can overwrite this result.
                                                                                        vPozicIgrok = v1c
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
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

        ' Mirrors the n = 2 branch with the Protivnik tables, counts and symbol. Every screen is
        ' inverted: a value passes when fAdvantage_prize returns False.
        If n = 1 Then
            For j As Integer = 0 To vNumPozicProtivnik20 - 1
                Dim v00, v01 As Integer
                v00 = vPozicProtivnik20(j, 0)
                v01 = vPozicProtivnik20(j, 1)
                ' Not binds tighter than And in VB, so each call is negated on its own before the
                ' results are combined.
                If Not f2.fAdvantage_prize(v01, -1, -1, 0) Then

                    For i As Integer = 0 To vNumPozicProtivnik15 - 1
                        Dim v10, v11, vD1, vD2, vD3, vD4 As Integer
                        v10 = vPozicProtivnik15(i, 0)
                        If v10 = v00 Then
                            v11 = v10
                            Dim v5c, v6c, v77a, v77b, v55 As Integer
                            v5c = vPozicProtivnik15(i, 0)
                            v6c = vPozicProtivnik15(i, 1)
                            v77a = vPozicProtivnik15(i, 2)
                            v77b = vPozicProtivnik15(i, 6)
                            vD2 = vPozicProtivnik15(i, 7)
                            v55 = vPozicProtivnik15(i, 3)
                            vD1 = vPozicProtivnik15(i, 8)

                            If Not f2.fAdvantage_prize(v77b, -1, -1, 0) And Not f2.fAdvantage_prize(vD2, -1, -1, 0) Then


                                For k1 As Integer = 0 To vNumPozicProtivnik15 - 1
                                    Dim v5d, v20, v2c, v77c, v56 As Integer
                                    v5d = vPozicProtivnik15(k1, 0)
                                    If v5d = v11 Then
                                        v20 = vPozicProtivnik15(k1, 0)
                                        vD4 = vPozicProtivnik15(k1, 1)
                                        v2c = vPozicProtivnik15(k1, 2)
                                        v77c = vPozicProtivnik15(k1, 6)
                                        vD3 = vPozicProtivnik15(k1, 7)

                                        v56 = vPozicProtivnik15(k1, 3)
                                        ' Same pairing rule as the Igrok branch: column 3 must
                                        ' differ, which also excludes pairing a row with itself.
                                        If v55 <> v56 And Not f2.fAdvantage_prize(v77c, -1, -1, 0) And Not f2.fAdvantage_prize(vD3, -1, -1, 0) Then

                                            For k2 As Integer = 0 To vNumPozicProtivnik12 - 1
                                                Dim v1c, v02, v0C, v0D, v0E, v0A, v55a, v55b, v32 As Integer
                                                v1c = vPozicProtivnik12(k2, 0)
                                                If v1c = vD4 Or v1c = v2c Then
                                                    v02 = vPozicProtivnik12(k2, 0)
                                                    v0C = vPozicProtivnik12(k2, 1)
                                                    v0D = vPozicProtivnik12(k2, 2)
                                                    v0E = vPozicProtivnik12(k2, 3)
                                                    v55a = vPozicProtivnik12(k2, 4)
                                                    v55b = vPozicProtivnik12(k2, 5)
                                                    v32 = vPozicProtivnik12(k2, 8)
                                                    ' Protivnik "0" always passes this part; "+" needs
                                                    ' column 8 of the first 15-table row or of this
                                                    ' 12-table row to equal 1.
                                                    If Not f2.fAdvantage_prize(v55a, -1, -1, 0) And Not f2.fAdvantage_prize(v55b, -1, -1, 0) And ((Protivnik = "0") Or ((Protivnik = "+") And ((vD1 = 1) Or (v32 = 1)))) Then
                                                        Dim v00single As Integer = 0
                                                        If v00single = 0 Then
                                                            If v1c = vD4 Then
                                                                v0A = v2c
                                                                v00single = 1
                                                            End If
                                                        End If
                                                        If v00single = 0 Then
                                                            If v1c = v2c Then
                                                                v0A = vD4
                                                                v00single = 1
                                                            End If
                                                        End If
                                                        If v00single = 1 Then
                                                            If Not f2.fAdvantage_prize(v0A, -1, -1, 0) Then
                                                                For k3 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                    ' v1c is overwritten with the 24-table cell here as
                                                                    ' well, so the later tests and the result use that
                                                                    ' cell.
                                                                    v1c = vPozicProtivnik24(k3, 0)
                                                                    If v1c = v0C Or v1c = v0D Or v1c = v0E Then

                                                                        Dim v55c, v77, v1a, v2b, v77d3, vEE, v04, v05, v06, v07 As Integer
                                                                        v55c = vPozicProtivnik24(k3, 1)
                                                                        v77 = vPozicProtivnik24(k3, 4)
                                                                        v1a = vPozicProtivnik24(k3, 5)
                                                                        v2b = vPozicProtivnik24(k3, 2)
                                                                        v77d3 = vPozicProtivnik24(k3, 3)
                                                                        vEE = vPozicProtivnik24(k3, 0)


                                                                        ' As in the Igrok branch, column 2 is passed as the
                                                                        ' second argument for the three screened columns.
                                                                        If Not f2.fAdvantage_prize(v55c, v2b, -1, 0) And Not f2.fAdvantage_prize(v77, v2b, -1, 0) And Not f2.fAdvantage_prize(v1a, v2b, -1, 0) Then

                                                                            Dim blFind As Integer = 0
                                                                            If blFind = 0 Then
                                                                                If v1c = v0C Then
                                                                                    v04 = v0D
                                                                                    v05 = v0E
                                                                                    blFind = 1
                                                                                End If
                                                                            End If
                                                                            If blFind = 0 Then
                                                                                If v1c = v0D Then
                                                                                    v04 = v0C
                                                                                    v05 = v0E
                                                                                    blFind = 1
                                                                                End If
                                                                            End If
                                                                            If blFind = 0 Then
                                                                                If v1c = v0E Then
                                                                                    v04 = v0C
                                                                                    v05 = v0D
                                                                                    blFind = 1
                                                                                End If
                                                                            End If

                                                                            If blFind = 1 Then
                                                                                Dim blFind2 As Integer = 0
                                                                                If blFind2 = 0 Then
                                                                                    If v04 = v6c Then
                                                                                        v06 = v05
                                                                                        v07 = v77a
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 0 Then
                                                                                    If v04 = v77a Then
                                                                                        v06 = v05
                                                                                        v07 = v6c
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 0 Then
                                                                                    If v05 = v6c Then
                                                                                        v06 = v04
                                                                                        v07 = v77a
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 0 Then
                                                                                    If v05 = v77a Then
                                                                                        v06 = v04
                                                                                        v07 = v6c
                                                                                        blFind2 = 1
                                                                                    End If
                                                                                End If
                                                                                If blFind2 = 1 Then
                                                                                    If Not f2.fAdvantage_prize(v06, -1, -1, 0) And Not f2.fAdvantage_prize(v07, -1, -1, 0) Then
                                                                                        ' The result still goes to vPozicIgrok and vFlag3,
                                                                                        ' the same fields the Igrok branch sets, so the
                                                                                        ' caller reads both branches the same way.
                                                                                        vPozicIgrok = v1c
                                                                                        vFlag3 = 1
                                                                                        Exit Sub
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
#End Region

#Region "Combo 4_6"
    ''' <summary>
    ''' Accepts the first cell of vPozicIgrok3 that also appears in columns 0 to 2 of some
    ''' vPozicIgrok27 row and has at least 5 Igrok symbols within radius 2. For "+" the cell must
    ''' also fail fCheck_DangerousCagesAtDagger. Rows of vPozicIgrok27 are the outer loop, so an
    ''' earlier row beats an earlier list position.
    ''' </summary>
    Private Sub f3Z_FineTuning()

        ' Only columns 0 to 2 of each row are compared; if either count is 0, nothing is chosen.
        For i As Integer = 0 To vNumPozicIgrok27 - 1
            Dim v55, v56, v77, v64 As Integer
            v55 = vPozicIgrok27(i, 0)
            v56 = vPozicIgrok27(i, 1)
            v77 = vPozicIgrok27(i, 2)
            For vvj = 0 To vNumPozicIgrok3 - 1
                ' vPos1_1 is not declared in this method, so the last cell examined stays visible
                ' after the method returns, whether or not a cell was chosen.
                vPos1_1 = vPozicIgrok3(vvj)
                ' A cell that appears in several rows is tested again for each of them, which
                ' repeats the f2 calls.
                If vPos1_1 = v55 Or vPos1_1 = v56 Or vPos1_1 = v77 Then


                    ' The count covers radius 2 around the cell for the symbol in Igrok. Example:
                    ' a count of 4 skips the cell, and 5 or more moves on to the symbol check.
                    v64 = f2.fCountSymbolsInRadius(vPos1_1, 2, Igrok)
                    If v64 >= 5 Then
                        ' "0" needs no further check. "+" requires fCheck_DangerousCagesAtDagger
                        ' to return False. Any other Igrok value never yields a cell.
                        If Igrok = "0" Or (Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vPos1_1)) Then
                            ' The chosen cell is reported the same way as in fCombo36, and Exit
                            ' Sub ends both loops.
                            vPozicIgrok = vPos1_1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If

                End If
            Next
        Next

    End Sub
#End Region

End Class
