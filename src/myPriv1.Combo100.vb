' Both methods search shared, class-level two-dimensional tables for a chain of linked rows.
' Column 0 of each row is its key, and other columns name the keys to look up in the next table.
' Every value along the chain must pass a screening call on f2. The first complete chain in scan
' order stores one value in vPozicIgrok, sets vFlag3 to 1 and returns. fCombo100 picks the
' vPozicIgrok tables with fAdvantage_loss when n is 2, or the vPozicProtivnik tables with
' fAdvantage_prize_4Z when n is 1. fProtection_4_4Z_1B_Plus_1B_13_23 walks only the
' vPozicProtivnik tables. Neither method writes vPozicIgrok or vFlag3 on a miss, so both fields
' then keep whatever they held before the call.
Partial Public Class myPriv1
#Region "fCombo100"
    ''' <summary>
    ''' Follows the chain table 20, table 15, table 31, table 24, table 15 again, then table 27,
    ''' with each vNum count bounding its scan. A count of zero or less skips that loop, so an empty
    ''' table ends the search with no write. An n other than 1 or 2 matches neither block, and the
    ''' method returns without touching any field.
    ''' </summary>
    Private Sub fCombo100(ByVal n As Integer)
        ' p1 keeps the key of the current table-20 row for the whole descent, because table-24
        ' columns 4 and 5 are later compared against it.
        Dim p1 As Integer
        ' p2 is reused as the key of the row being read at each depth, so every step that compares
        ' against p2 must run before the next nested loop overwrites it.
        Dim p2 As Integer
        ' v1, v3, v19 and v26 are one-shot flags: reset to 0, then set to 1 by the first branch
        ' that matches, so later branches are skipped and a repeated value resolves to the
        ' earliest branch.
        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer
        Dim v4 As Integer
        Dim v5 As Integer
        Dim v6 As Integer
        Dim v7 As Integer
        Dim v8 As Integer
        Dim v9 As Integer
        Dim v10 As Integer
        Dim v11 As Integer
        Dim v12 As Integer
        Dim v13 As Integer
        Dim v14 As Integer
        Dim v15 As Integer
        Dim v16 As Integer
        Dim v17 As Integer
        Dim v18 As Integer
        Dim v19 As Integer
        Dim v20 As Integer
        Dim v21 As Integer
        Dim v22 As Integer
        Dim v23 As Integer
        Dim v24 As Integer
        Dim v25 As Integer
        Dim v26 As Integer
        Dim v27 As Integer
        Dim v28 As Integer
        Dim v30 As Integer
        Dim v31 As Integer
        Dim v32 As Integer
        Dim v34 As Integer
        Dim v36 As Integer
        Dim v38 As Integer
        Dim v39 As Integer
        Dim v40 As Integer
        Dim v41 As Integer
        Dim v43 As Integer
        Dim v46 As Integer
        Dim v47 As Integer
        Dim v48 As Integer
        Dim v51 As Integer
        Dim v52 As Integer
        Dim v53 As Integer
        Dim v54 As Integer
        Dim v58 As Integer
        Dim v60 As Integer
        Dim v67 As Integer

        ' In the n = 2 path a value is rejected whenever f2.fAdvantage_loss returns True for it.
        If n = 2 Then
            ' Outer scan over the table-20 rows; each row is a possible start of a chain.
            For v2 = 0 To vNumPozicIgrok20 - 1
                p1 = vPozicIgrok20(v2, 0)
                v11 = vPozicIgrok20(v2, 1)
                v30 = vPozicIgrok20(v2, 3)
                v39 = vPozicIgrok20(v2, 4)
                v47 = vPozicIgrok20(v2, 5)
                ' The row's column-1 value is screened before any inner table is scanned, so a
                ' failing row costs no further lookups.
                If Not f2.fAdvantage_loss(v11) Then
                    For v6 = 0 To vNumPozicIgrok15 - 1
                        p2 = vPozicIgrok15(v6, 0)
                        ' Select Case evaluates p2 once on entry, so overwriting p2 inside the
                        ' nested loops does not change the case already taken; only rows keyed by
                        ' the table-20 key p1 go on.
                        Select Case p2
                            Case p1
                                v4 = vPozicIgrok15(v6, 0)
                                ' Columns 1 and 2 (v14, v21) are the two keys used to reach table
                                ' 31. Column 3 (v67) must later differ from several other values.
                                ' Columns 6 and 7 are screened just below.
                                v14 = vPozicIgrok15(v6, 1)
                                v21 = vPozicIgrok15(v6, 2)
                                v53 = vPozicIgrok15(v6, 6)
                                v60 = vPozicIgrok15(v6, 7)
                                v67 = vPozicIgrok15(v6, 3)
                                ' VB And does not short-circuit, so both fAdvantage_loss calls run
                                ' even when the first already rejects the row.
                                If Not f2.fAdvantage_loss(v53) And Not f2.fAdvantage_loss(v60) Then
                                    ' This test is constant and always true, so its body runs for
                                    ' every row that reaches it.
                                    If 1 = 1 Then
                                        For v7 = 0 To vNumPozicIgrok31 - 1
                                            p2 = vPozicIgrok31(v7, 0)
                                            Select Case p2
                                                ' A table-31 row is taken when its key equals either
                                                ' of the two table-15 values, so one table-15 row
                                                ' can lead to rows under both keys.
                                                Case v14, v21
                                                    v5 = vPozicIgrok31(v7, 0)
                                                    v15 = vPozicIgrok31(v7, 1)
                                                    v22 = vPozicIgrok31(v7, 2)
                                                    ' Columns 1 to 3 (v15, v22, v31) are the three keys
                                                    ' for table 24, and column 4 (v40) takes part in the
                                                    ' distinctness tests further down.
                                                    v31 = vPozicIgrok31(v7, 3)
                                                    v40 = vPozicIgrok31(v7, 4)
                                                    ' The table-31 column-4 value must not repeat the
                                                    ' table-15 column-3 value.
                                                    If v67 <> v40 Then
                                                        ' v9 becomes whichever of v14 and v21 did not match
                                                        ' the row key. For example, with v14 = 5, v21 = 8
                                                        ' and key 8, v9 = 5. If v14 equals v21, the first
                                                        ' branch fires and v9 is that same value.
                                                        v1 = 0
                                                        If v1 = 0 Then
                                                            If p2 = v14 Then v9 = v21 : v1 = 1
                                                        End If
                                                        If v1 = 0 Then
                                                            If p2 = v21 Then v9 = v14 : v1 = 1
                                                        End If
                                                        ' Because the Case above only admits keys equal to
                                                        ' v14 or v21, one branch always fires and v1 is 1
                                                        ' here.
                                                        If v1 = 1 Then
                                                            ' The unmatched table-15 value is screened too, so
                                                            ' both values of that table-15 row take part in the
                                                            ' chain.
                                                            If Not f2.fAdvantage_loss(v9) Then
                                                                For v8 = 0 To vNumPozicIgrok24 - 1
                                                                    p2 = vPozicIgrok24(v8, 0)
                                                                    Select Case p2
                                                                        ' Table-24 rows keyed by any of the three table-31
                                                                        ' columns qualify.
                                                                        Case v15, v22, v31
                                                                            v13 = vPozicIgrok24(v8, 1)
                                                                            v41 = vPozicIgrok24(v8, 4)
                                                                            v48 = vPozicIgrok24(v8, 5)
                                                                            v24 = vPozicIgrok24(v8, 2)
                                                                            v32 = vPozicIgrok24(v8, 3)
                                                                            v54 = vPozicIgrok24(v8, 0)
                                                                            ' Columns 4 and 5 must not point back at the
                                                                            ' starting key p1. Columns 2 and 3 (v24, v32) must
                                                                            ' differ from both v67 and v40. Columns 1, 4 and 5
                                                                            ' must pass the loss check. All nine operands are
                                                                            ' evaluated on every row because And does not
                                                                            ' short-circuit.
                                                                            If v41 <> p1 And v48 <> p1 And v67 <> v24 And v40 <> v24 And v67 <> v32 And v40 <> v32 And Not f2.fAdvantage_loss(v13) And Not f2.fAdvantage_loss(v41) And Not f2.fAdvantage_loss(v48) Then
                                                                                ' v18 and v25 receive the two table-31 values other
                                                                                ' than the one that keyed this row. For example, v15
                                                                                ' = 7, v22 = 9, v31 = 12 and key 9 give v18 = 7 and
                                                                                ' v25 = 12.
                                                                                v3 = 0

                                                                                If v3 = 0 Then
                                                                                    If p2 = v15 Then v18 = v22 : v25 = v31 : v3 = 1
                                                                                End If

                                                                                If v3 = 0 Then
                                                                                    If p2 = v22 Then v18 = v15 : v25 = v31 : v3 = 1
                                                                                End If
                                                                                If v3 = 0 Then
                                                                                    If p2 = v31 Then v18 = v15 : v25 = v22 : v3 = 1
                                                                                End If

                                                                                ' The Case guarantees one of the three branches
                                                                                ' fired, so v3 is always 1 at this point.
                                                                                If v3 = 1 Then
                                                                                    If 1 = 1 Then
                                                                                        If 1 = 1 Then
                                                                                            ' Table 15 is scanned a second time, now for the row
                                                                                            ' keyed by the table-24 key v54. This gives a second
                                                                                            ' table-15 row linked through table 24.
                                                                                            For v10 = 0 To vNumPozicIgrok15 - 1
                                                                                                p2 = vPozicIgrok15(v10, 0)
                                                                                                If p2 = v54 Then
                                                                                                    v16 = vPozicIgrok15(v10, 0)
                                                                                                    v27 = vPozicIgrok15(v10, 1)
                                                                                                    v34 = vPozicIgrok15(v10, 2)
                                                                                                    ' As in the first table-15 row, columns 1 and 2 lead
                                                                                                    ' on, column 3 (v58) joins the distinctness tests
                                                                                                    ' and columns 6 and 7 are screened.
                                                                                                    v46 = vPozicIgrok15(v10, 6)
                                                                                                    v51 = vPozicIgrok15(v10, 7)
                                                                                                    v58 = vPozicIgrok15(v10, 3)
                                                                                                    ' v58 must differ from all four values collected
                                                                                                    ' earlier (v24, v32, v40, v67), and the row's
                                                                                                    ' columns 6 and 7 must pass the loss check.
                                                                                                    If v24 <> v58 And v32 <> v58 And v40 <> v58 And v67 <> v58 And Not f2.fAdvantage_loss(v46) And Not f2.fAdvantage_loss(v51) Then
                                                                                                        If 1 = 1 Then
                                                                                                            If 1 = 1 Then
                                                                                                                For v12 = 0 To vNumPozicIgrok27 - 1
                                                                                                                    p2 = vPozicIgrok27(v12, 0)
                                                                                                                    Select Case p2
                                                                                                                        ' Table-27 rows keyed by either value of the second
                                                                                                                        ' table-15 row qualify.
                                                                                                                        Case v27, v34
                                                                                                                            v17 = vPozicIgrok27(v12, 0)
                                                                                                                            v28 = vPozicIgrok27(v12, 1)
                                                                                                                            v36 = vPozicIgrok27(v12, 2)
                                                                                                                            v43 = vPozicIgrok27(v12, 3)
                                                                                                                            v52 = vPozicIgrok27(v12, 4)
                                                                                                                            ' Table-27 columns 3 and 4 must not repeat v58 or
                                                                                                                            ' v40.
                                                                                                                            If v58 <> v43 And v40 <> v43 And v58 <> v52 And v40 <> v52 Then
                                                                                                                                v19 = 0
                                                                                                                                ' v20 is the other of v27 and v34. Since the Case
                                                                                                                                ' admitted only those two keys, v19 always ends at
                                                                                                                                ' 1.
                                                                                                                                If v19 = 0 Then If p2 = v27 Then v20 = v34 : v19 = 1
                                                                                                                                If v19 = 0 Then If p2 = v34 Then v20 = v27 : v19 = 1
                                                                                                                                ' Column 1 or 2 of the table-27 row must equal one
                                                                                                                                ' of the two leftover table-31 values v18 and v25.
                                                                                                                                ' v23 takes the other table-27 column and v38 the
                                                                                                                                ' other leftover value. For example, v18 = 7, v25 =
                                                                                                                                ' 12, v28 = 12 and v36 = 20 give v23 = 20 and v38 =
                                                                                                                                ' 7. Column 1 is tested before column 2, and v18
                                                                                                                                ' before v25.
                                                                                                                                v26 = 0
                                                                                                                                If v26 = 0 Then If v28 = v18 Then v23 = v36 : v38 = v25 : v26 = 1
                                                                                                                                If v26 = 0 Then If v28 = v25 Then v23 = v36 : v38 = v18 : v26 = 1
                                                                                                                                If v26 = 0 Then If v36 = v18 Then v23 = v28 : v38 = v25 : v26 = 1
                                                                                                                                If v26 = 0 Then If v36 = v25 Then v23 = v28 : v38 = v18 : v26 = 1
                                                                                                                                ' v26 stays 0 when neither table-27 column is a
                                                                                                                                ' leftover table-31 value, and such a row is passed
                                                                                                                                ' over.
                                                                                                                                If v19 = 1 And v26 = 1 Then
                                                                                                                                    ' The last three derived values must all pass the
                                                                                                                                    ' loss check before the chain counts as found.
                                                                                                                                    If Not f2.fAdvantage_loss(v20) And Not f2.fAdvantage_loss(v23) And Not f2.fAdvantage_loss(v38) Then
                                                                                                                                        ' The stored result is the table-24 key, which is
                                                                                                                                        ' also the key of the second table-15 row.
                                                                                                                                        vPozicIgrok = v54
                                                                                                                                        ' Return leaves the whole method, so the first chain
                                                                                                                                        ' in scan order wins and no later row is examined.
                                                                                                                                        vFlag3 = 1 : Return
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                    End Select
                                                                                                                Next
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            Next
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
                End If
            Next
        End If

        ' The n = 1 path repeats the same chain over the vPozicProtivnik tables, rejecting values
        ' for which f2.fAdvantage_prize_4Z returns True. Since n is compared separately, at most
        ' one of the two paths runs.
        If n = 1 Then
            ' Each vPozicProtivnik20 row is a possible chain start, bounded by
            ' vNumPozicProtivnik20.
            For v2 = 0 To vNumPozicProtivnik20 - 1
                p1 = vPozicProtivnik20(v2, 0)
                v11 = vPozicProtivnik20(v2, 1)
                v30 = vPozicProtivnik20(v2, 3)
                v39 = vPozicProtivnik20(v2, 4)
                v47 = vPozicProtivnik20(v2, 5)
                ' As in the other path, only column 1 of the start row is screened before
                ' descending.
                If Not f2.fAdvantage_prize_4Z(v11) Then
                    For v6 = 0 To vNumPozicProtivnik15 - 1
                        p2 = vPozicProtivnik15(v6, 0)
                        Select Case p2
                            ' Only vPozicProtivnik15 rows whose key equals the table-20 key
                            ' continue.
                            Case p1
                                v4 = vPozicProtivnik15(v6, 0)
                                v14 = vPozicProtivnik15(v6, 1)
                                v21 = vPozicProtivnik15(v6, 2)
                                v53 = vPozicProtivnik15(v6, 6)
                                v60 = vPozicProtivnik15(v6, 7)
                                v67 = vPozicProtivnik15(v6, 3)
                                ' Both calls run regardless of the first result; either returning
                                ' True drops the row.
                                If Not f2.fAdvantage_prize_4Z(v53) And Not f2.fAdvantage_prize_4Z(v60) Then
                                    If 1 = 1 Then
                                        For v7 = 0 To vNumPozicProtivnik31 - 1
                                            p2 = vPozicProtivnik31(v7, 0)
                                            Select Case p2
                                                ' Either value of the table-15 row can key a
                                                ' vPozicProtivnik31 row.
                                                Case v14, v21
                                                    v5 = vPozicProtivnik31(v7, 0)
                                                    v15 = vPozicProtivnik31(v7, 1)
                                                    v22 = vPozicProtivnik31(v7, 2)
                                                    v31 = vPozicProtivnik31(v7, 3)
                                                    v40 = vPozicProtivnik31(v7, 4)
                                                    ' Column 4 of the table-31 row must differ from
                                                    ' column 3 of the table-15 row.
                                                    If v67 <> v40 Then
                                                        v1 = 0
                                                        If v1 = 0 Then
                                                            ' The unmatched table-15 value goes to v9; when both
                                                            ' values are equal, the first branch decides.
                                                            If p2 = v14 Then v9 = v21 : v1 = 1
                                                        End If
                                                        If v1 = 0 Then
                                                            If p2 = v21 Then v9 = v14 : v1 = 1
                                                        End If
                                                        If v1 = 1 Then
                                                            ' v9 is always set at this point, because the Case
                                                            ' only lets through rows keyed by v14 or v21.
                                                            If Not f2.fAdvantage_prize_4Z(v9) Then
                                                                For v8 = 0 To vNumPozicProtivnik24 - 1
                                                                    p2 = vPozicProtivnik24(v8, 0)
                                                                    Select Case p2
                                                                        ' Any of the three table-31 columns can key a
                                                                        ' vPozicProtivnik24 row.
                                                                        Case v15, v22, v31
                                                                            v13 = vPozicProtivnik24(v8, 1)
                                                                            v41 = vPozicProtivnik24(v8, 4)
                                                                            v48 = vPozicProtivnik24(v8, 5)
                                                                            v24 = vPozicProtivnik24(v8, 2)
                                                                            v32 = vPozicProtivnik24(v8, 3)
                                                                            v54 = vPozicProtivnik24(v8, 0)
                                                                            ' The same nine conditions as in the n = 2 path
                                                                            ' apply, with the prize check in place of the loss
                                                                            ' check.
                                                                            If v41 <> p1 And v48 <> p1 And v67 <> v24 And v40 <> v24 And v67 <> v32 And v40 <> v32 And Not f2.fAdvantage_prize_4Z(v13) And Not f2.fAdvantage_prize_4Z(v41) And Not f2.fAdvantage_prize_4Z(v48) Then
                                                                                v3 = 0

                                                                                If v3 = 0 Then
                                                                                    ' The two table-31 values not used as this row's key
                                                                                    ' are kept for the table-27 match.
                                                                                    If p2 = v15 Then v18 = v22 : v25 = v31 : v3 = 1
                                                                                End If

                                                                                If v3 = 0 Then
                                                                                    If p2 = v22 Then v18 = v15 : v25 = v31 : v3 = 1
                                                                                End If
                                                                                If v3 = 0 Then
                                                                                    If p2 = v31 Then v18 = v15 : v25 = v22 : v3 = 1
                                                                                End If

                                                                                If v3 = 1 Then
                                                                                    If 1 = 1 Then
                                                                                        If 1 = 1 Then
                                                                                            ' vPozicProtivnik15 is searched again for the row
                                                                                            ' whose key is the table-24 key v54.
                                                                                            For v10 = 0 To vNumPozicProtivnik15 - 1
                                                                                                p2 = vPozicProtivnik15(v10, 0)
                                                                                                If p2 = v54 Then
                                                                                                    v16 = vPozicProtivnik15(v10, 0)
                                                                                                    v27 = vPozicProtivnik15(v10, 1)
                                                                                                    v34 = vPozicProtivnik15(v10, 2)
                                                                                                    v46 = vPozicProtivnik15(v10, 6)
                                                                                                    v51 = vPozicProtivnik15(v10, 7)
                                                                                                    v58 = vPozicProtivnik15(v10, 3)
                                                                                                    ' The second table-15 row's column 3 must be new
                                                                                                    ' among v24, v32, v40 and v67.
                                                                                                    If v24 <> v58 And v32 <> v58 And v40 <> v58 And v67 <> v58 And Not f2.fAdvantage_prize_4Z(v46) And Not f2.fAdvantage_prize_4Z(v51) Then
                                                                                                        If 1 = 1 Then
                                                                                                            If 1 = 1 Then
                                                                                                                For v12 = 0 To vNumPozicProtivnik27 - 1
                                                                                                                    p2 = vPozicProtivnik27(v12, 0)
                                                                                                                    Select Case p2
                                                                                                                        ' Either value of the second table-15 row can key a
                                                                                                                        ' vPozicProtivnik27 row.
                                                                                                                        Case v27, v34
                                                                                                                            v17 = vPozicProtivnik27(v12, 0)
                                                                                                                            v28 = vPozicProtivnik27(v12, 1)
                                                                                                                            v36 = vPozicProtivnik27(v12, 2)
                                                                                                                            v43 = vPozicProtivnik27(v12, 3)
                                                                                                                            v52 = vPozicProtivnik27(v12, 4)
                                                                                                                            ' Table-27 columns 3 and 4 must avoid both v58 and
                                                                                                                            ' v40.
                                                                                                                            If v58 <> v43 And v40 <> v43 And v58 <> v52 And v40 <> v52 Then
                                                                                                                                v19 = 0
                                                                                                                                If v19 = 0 Then If p2 = v27 Then v20 = v34 : v19 = 1
                                                                                                                                If v19 = 0 Then If p2 = v34 Then v20 = v27 : v19 = 1
                                                                                                                                v26 = 0
                                                                                                                                ' This finds which table-27 column repeats a
                                                                                                                                ' leftover table-31 value, keeping the other column
                                                                                                                                ' in v23 and the other leftover in v38. The earliest
                                                                                                                                ' match wins when several apply.
                                                                                                                                If v26 = 0 Then If v28 = v18 Then v23 = v36 : v38 = v25 : v26 = 1
                                                                                                                                If v26 = 0 Then If v28 = v25 Then v23 = v36 : v38 = v18 : v26 = 1
                                                                                                                                If v26 = 0 Then If v36 = v18 Then v23 = v28 : v38 = v25 : v26 = 1
                                                                                                                                If v26 = 0 Then If v36 = v25 Then v23 = v28 : v38 = v18 : v26 = 1
                                                                                                                                ' Rows where no table-27 column meets a leftover
                                                                                                                                ' value fall through here.
                                                                                                                                If v19 = 1 And v26 = 1 Then
                                                                                                                                    If Not f2.fAdvantage_prize_4Z(v20) And Not f2.fAdvantage_prize_4Z(v23) And Not f2.fAdvantage_prize_4Z(v38) Then
                                                                                                                                        ' This path also writes vPozicIgrok, the same field
                                                                                                                                        ' the n = 2 path fills, so a caller reads one field
                                                                                                                                        ' for either n.
                                                                                                                                        vPozicIgrok = v54
                                                                                                                                        ' The first full chain ends the call; later rows and
                                                                                                                                        ' duplicate matches are not visited.
                                                                                                                                        vFlag3 = 1 : Return
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                    End Select
                                                                                                                Next
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            Next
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
                End If
            Next
        End If
    End Sub
#End Region
#Region "fProtection_4_4Z_1B_Plus_1B_13_23"
    ''' <summary>
    ''' Walks the vPozicProtivnik tables along the chain table 20, table 30, table 13, table 24,
    ''' table 24 again. On the first complete chain it stores the start row's column-1 value in
    ''' vPozicIgrok and sets vFlag3. On a miss neither field changes.
    ''' </summary>
    Private Sub fProtection_4_4Z_1B_Plus_1B_13_23()
        Dim p1 As Integer
        Dim p2 As Integer
        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer
        Dim v4 As Integer
        Dim v5 As Integer
        Dim v6 As Integer
        Dim v7 As Integer
        Dim v8 As Integer
        Dim v9 As Integer
        Dim v10 As Integer
        Dim v11 As Integer
        Dim v12 As Integer
        Dim v13 As Integer
        Dim v15 As Integer
        Dim v16 As Integer
        Dim v18 As Integer
        Dim v19 As Integer
        Dim v20 As Integer
        Dim v21 As Integer
        Dim v22 As Integer
        Dim v28 As Integer
        Dim v29 As Integer
        Dim v30 As Integer
        Dim v31 As Integer
        Dim v32 As Integer
        Dim v33 As Integer
        Dim v34 As Integer
        Dim v35 As Integer
        Dim v36 As Integer
        Dim v37 As Integer
        Dim v38 As Integer
        Dim v39 As Integer
        Dim v41 As Integer
        Dim v42 As Integer
        Dim v43 As Integer
        Dim v44 As Integer
        Dim v45 As Integer
        Dim v46 As Integer
        Dim v47 As Integer
        ' Each vPozicProtivnik20 row is tried as a start, and its column-1 value v11 is the value
        ' finally returned.
        For v2 = 0 To vNumPozicProtivnik20 - 1
            p1 = vPozicProtivnik20(v2, 0)
            v11 = vPozicProtivnik20(v2, 1)
            v30 = vPozicProtivnik20(v2, 3)
            v39 = vPozicProtivnik20(v2, 4)
            v47 = vPozicProtivnik20(v2, 5)
            ' The start row needs f2.fPosRoundPos to accept the pair (p1, v11), and its key p1,
            ' not column 1, must pass the prize check. Both calls run because And does not
            ' short-circuit.
            If f2.fPosRoundPos(p1, v11) And Not f2.fAdvantage_prize_4Z(p1) Then
                If 1 = 1 Then
                    ' Table 30 serves only as a membership test. Nothing is read from a matching
                    ' row, and each further row keyed by v11 reruns the same table-13 scan with
                    ' identical inputs.
                    For v6 = 0 To vNumPozicProtivnik30 - 1
                        p2 = vPozicProtivnik30(v6, 0)
                        Select Case p2
                            Case v11
                                For v7 = 0 To vNumPozicProtivnik13 - 1
                                    p2 = vPozicProtivnik13(v7, 0)
                                    v13 = vPozicProtivnik13(v7, 3)
                                    v20 = vPozicProtivnik13(v7, 4)
                                    v28 = vPozicProtivnik13(v7, 5)
                                    ' Here v11 is the test expression and the row's columns 0, 3,
                                    ' 4 and 5 are the cases, so a row qualifies when v11 appears
                                    ' in any of those four places.
                                    Select Case v11
                                        Case p2, v13, v20, v28
                                            v3 = vPozicProtivnik13(v7, 0)
                                            v12 = vPozicProtivnik13(v7, 3)
                                            v19 = vPozicProtivnik13(v7, 4)
                                            v29 = vPozicProtivnik13(v7, 5)
                                            ' Columns 8 and 9 of the table-13 row are screened
                                            ' once v11 is found in it.
                                            v41 = vPozicProtivnik13(v7, 8)
                                            v42 = vPozicProtivnik13(v7, 9)
                                            ' v4, v10 and v21 receive the three of the four
                                            ' table-13 values other than the one equal to v11. For
                                            ' example, values 4, 6, 11, 15 with v11 = 11 give v4 =
                                            ' 4, v10 = 6, v21 = 15. A repeated value resolves to
                                            ' the earliest column.
                                            v1 = 0
                                            If v1 = 0 Then
                                                If v11 = p2 Then v4 = v13 : v10 = v20 : v21 = v28 : v1 = 1
                                            End If
                                            If v1 = 0 Then
                                                If v11 = v13 Then v4 = p2 : v10 = v20 : v21 = v28 : v1 = 1
                                            End If
                                            If v1 = 0 Then
                                                If v11 = v20 Then v4 = p2 : v10 = v13 : v21 = v28 : v1 = 1
                                            End If
                                            If v1 = 0 Then
                                                If v11 = v28 Then v4 = p2 : v10 = v13 : v21 = v20 : v1 = 1
                                            End If
                                            ' Because v11 matched one of the four cases, one
                                            ' branch always fired and v1 is 1.
                                            If v1 = 1 Then
                                                If Not f2.fAdvantage_prize_4Z(v41) And Not f2.fAdvantage_prize_4Z(v42) Then
                                                    For v8 = 0 To vNumPozicProtivnik24 - 1
                                                        p2 = vPozicProtivnik24(v8, 0)
                                                        Select Case p2
                                                            ' A table-24 row qualifies when its key is any of
                                                            ' the three remaining table-13 values.
                                                            Case v4, v10, v21
                                                                v31 = vPozicProtivnik24(v8, 1)
                                                                v32 = vPozicProtivnik24(v8, 4)
                                                                v33 = vPozicProtivnik24(v8, 5)
                                                                v34 = vPozicProtivnik24(v8, 2)
                                                                v35 = vPozicProtivnik24(v8, 3)
                                                                v36 = vPozicProtivnik24(v8, 0)
                                                                ' Columns 1, 4 and 5 of this first table-24 row must
                                                                ' all pass the prize check.
                                                                If Not f2.fAdvantage_prize_4Z(v31) And Not f2.fAdvantage_prize_4Z(v32) And Not f2.fAdvantage_prize_4Z(v33) Then
                                                                    ' v18 and v15 keep the two remaining values other
                                                                    ' than this row's key; p2 still holds that key
                                                                    ' because the next loop has not yet started.
                                                                    v5 = 0
                                                                    If v5 = 0 Then
                                                                        If p2 = v4 Then v18 = v10 : v15 = v21 : v5 = 1
                                                                    End If
                                                                    If v5 = 0 Then
                                                                        If p2 = v10 Then v18 = v4 : v15 = v21 : v5 = 1
                                                                    End If
                                                                    If v5 = 0 Then
                                                                        If p2 = v21 Then v18 = v4 : v15 = v10 : v5 = 1
                                                                    End If
                                                                    If v5 = 1 Then
                                                                        If 1 = 1 Then
                                                                            ' Table 24 is scanned again, this time for a row
                                                                            ' keyed by either of the two values left over.
                                                                            For v9 = 0 To vNumPozicProtivnik24 - 1
                                                                                p2 = vPozicProtivnik24(v9, 0)
                                                                                Select Case p2
                                                                                    Case v18, v15
                                                                                        v37 = vPozicProtivnik24(v9, 1)
                                                                                        v38 = vPozicProtivnik24(v9, 4)
                                                                                        v43 = vPozicProtivnik24(v9, 5)
                                                                                        v44 = vPozicProtivnik24(v9, 2)
                                                                                        v45 = vPozicProtivnik24(v9, 3)
                                                                                        v46 = vPozicProtivnik24(v9, 0)
                                                                                        ' This second table-24 row is screened on columns 4
                                                                                        ' and 5 only.
                                                                                        If Not f2.fAdvantage_prize_4Z(v38) And Not f2.fAdvantage_prize_4Z(v43) Then
                                                                                            ' v22 becomes the last leftover value, the one
                                                                                            ' neither table-24 row was keyed by. When v18 equals
                                                                                            ' v15, the first branch sets it to that same value.
                                                                                            v16 = 0
                                                                                            If v16 = 0 Then
                                                                                                If p2 = v18 Then v22 = v15 : v16 = 1
                                                                                            End If
                                                                                            If v16 = 0 Then
                                                                                                If p2 = v15 Then v22 = v18 : v16 = 1
                                                                                            End If
                                                                                            If v16 = 1 Then
                                                                                                ' The final leftover value is screened with
                                                                                                ' fAdvantage_loss, the only loss check in this
                                                                                                ' method.
                                                                                                If Not f2.fAdvantage_loss(v22) Then
                                                                                                    ' The result is the start row's column-1 value v11,
                                                                                                    ' not a key found deeper in the chain.
                                                                                                    vPozicIgrok = v11
                                                                                                    ' The first qualifying chain ends the method at
                                                                                                    ' once, so scan order decides which v11 is stored.
                                                                                                    vFlag3 = 1 : Return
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
                        End Select
                    Next
                End If
            End If
        Next
    End Sub
#End Region
End Class
