' Searches a side's position tables for a chain of linked rows. On the first chain found, it
' stores one row key in vPozicIgrok, sets vFlag3 to 1 and returns at once. Argument n picks the
' side: 2 walks the vPozicIgrok15, 24 and 20 tables when Igrok is "+", 1 walks the matching
' vPozicProtivnik tables when Protivnik is "+", and any other value does nothing. At every step a
' row is dropped when f2.fAdvantage_loss (side 2) or f2.fAdvantage_prize_4Z (side 1) returns True
' for any checked value. If no chain completes, vPozicIgrok and vFlag3 keep their earlier values.
Partial Public Class myPriv1
    ''' <summary>
    ''' The locals hold column values copied from table rows as the nested loops advance. n1 is
    ''' reused at every depth: each Select Case evaluates n1 once on entry, so changing n1 inside a
    ''' Case body does not change which Case runs, and each loop resets n1 at the top of its next
    ''' pass.
    ''' </summary>
    Private Sub fCombo106(ByVal n As Integer)
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim j1 As Integer
        Dim i3 As Integer
        Dim flagBreak As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim n3 As Integer
        Dim n4 As Integer
        Dim n5 As Integer
        Dim n6 As Integer
        Dim p1 As Integer
        Dim K1 As Integer
        Dim K2 As Integer
        Dim C1 As Integer
        Dim Konets1 As Integer
        Dim Konets2 As Integer
        Dim Konets3 As Integer
        Dim Konets4 As Integer
        Dim Konets5 As Integer
        Dim Konets6 As Integer
        Dim Prize8 As Integer
        Dim Prize9 As Integer
        Dim Prize13 As Integer
        Dim Prize14 As Integer
        Dim Prize15 As Integer
        Dim Prize21 As Integer
        Dim Prize23 As Integer
        Dim Prize25 As Integer
        Dim Prize26 As Integer
        Dim Prize27 As Integer
        Dim Ochko As Integer
        Dim Ochko7 As Integer
        Dim Ochko8 As Integer
        Dim Ochko9 As Integer
        Dim Pozic_I_G_R_O_K As Integer
        Dim Pozic_P_R_O_T_I_V_N_I_K As Integer
        Dim P_O_Z_I_C__I__G_R_O_K As Integer
        ' Side 2 chain: a 15-table row gives a start value in column 0 and two end values in
        ' columns 1 and 2. A 24-table row keyed on the start gives K1. A 24-table row keyed on K1
        ' must pass its checks. Then a 24-table row whose column 4 or 5 equals one of the end
        ' values leads to a 20-table lookup.
        If n = 2 Then
            If (Igrok = "+") Then
                ' Rows 0 to vNumPozicIgrok15 - 1 are read, so that count must not exceed the rows
                ' in the array; a count of zero skips the whole search and leaves the outputs
                ' untouched.
                For j = 0 To vNumPozicIgrok15 - 1
                    Konets2 = vPozicIgrok15(j, 0)
                    Konets4 = vPozicIgrok15(j, 1)
                    Konets6 = vPozicIgrok15(j, 2)
                    Prize21 = vPozicIgrok15(j, 6)
                    Prize23 = vPozicIgrok15(j, 7)
                    Ochko = vPozicIgrok15(j, 3)
                    ' Columns 6 and 7 of the 15-table row are both screened, and either one
                    ' returning True skips the row. And in Visual Basic does not short-circuit, so
                    ' both calls always run.
                    If Not f2.fAdvantage_loss(Prize21) And Not f2.fAdvantage_loss(Prize23) Then
                        ' Each If True block always passes and adds no condition of its own; only
                        ' the nesting depth changes.
                        If True Then
                            ' The whole 24-table is scanned rather than a single row, so every row
                            ' whose column 0 equals Konets2 is tried in turn, in row order.
                            For i = 0 To vNumPozicIgrok24 - 1
                                n1 = vPozicIgrok24(i, 0)
                                Select Case n1
                                    Case Konets2
                                        ' K1, the column 1 value of this row, becomes the key for
                                        ' the next scan of the same table. This is how the chain
                                        ' steps from column 0 to column 1.
                                        K1 = vPozicIgrok24(i, 1)
                                        Prize13 = vPozicIgrok24(i, 4)
                                        Prize25 = vPozicIgrok24(i, 5)
                                        Ochko7 = vPozicIgrok24(i, 2)
                                        n3 = vPozicIgrok24(i, 3)
                                        Pozic_I_G_R_O_K = vPozicIgrok24(i, 0)
                                        ' Columns 4 and 5 of the matched row are screened the same
                                        ' way as columns 6 and 7 of the 15-table row.
                                        If Not f2.fAdvantage_loss(Prize13) And Not f2.fAdvantage_loss(Prize25) Then
                                            If True Then
                                                If True Then
                                                    If True Then
                                                        ' Second pass over the same 24-table, now keyed on
                                                        ' K1. Example: start 4 in the 15-table and a
                                                        ' 24-table row (4, 7, ...) give K1 = 7, so rows
                                                        ' whose column 0 is 7 are examined next.
                                                        For k = 0 To vNumPozicIgrok24 - 1
                                                            n1 = vPozicIgrok24(k, 0)
                                                            Select Case n1
                                                                Case K1
                                                                    K2 = vPozicIgrok24(k, 1)
                                                                    Prize14 = vPozicIgrok24(k, 4)
                                                                    Prize26 = vPozicIgrok24(k, 5)
                                                                    Ochko8 = vPozicIgrok24(k, 2)
                                                                    n4 = vPozicIgrok24(k, 3)
                                                                    Pozic_P_R_O_T_I_V_N_I_K = vPozicIgrok24(k, 0)
                                                                    ' n1 equals K1 here because the Case matched, so
                                                                    ' fCourseIsResolved_2 receives the row key together
                                                                    ' with the side number n. The row is dropped if that
                                                                    ' call returns True, or if fAdvantage_loss returns
                                                                    ' True for column 1, 4 or 5.
                                                                    If Not f2.fCourseIsResolved_2(n1, n) And
                                                                       Not f2.fAdvantage_loss(K2) And
                                                                       Not f2.fAdvantage_loss(Prize14) And
                                                                       Not f2.fAdvantage_loss(Prize26) Then
                                                                        If True Then
                                                                            ' This third scan covers every 24-table row,
                                                                            ' whatever rows i and k are. Its matches depend only
                                                                            ' on Konets4 and Konets6 from the current 15-table
                                                                            ' row, so the same rows are examined for each k that
                                                                            ' passes.
                                                                            For j1 = 0 To vNumPozicIgrok24 - 1
                                                                                n1 = vPozicIgrok24(j1, 4)
                                                                                n2 = vPozicIgrok24(j1, 5)
                                                                                ' flagBreak is cleared for each row, and every later
                                                                                ' test is guarded by it. The first of the four tests
                                                                                ' that matches therefore decides Konets5 and
                                                                                ' Konets1, and the rest are skipped.
                                                                                flagBreak = 0
                                                                                If flagBreak = 0 Then
                                                                                    ' Konets5 becomes the partner of the matched value
                                                                                    ' within the column 4/5 pair. Konets1 becomes
                                                                                    ' whichever of Konets4 and Konets6 was not matched.
                                                                                    ' If columns 4 and 5 are 5 and 9 with Konets4 = 5
                                                                                    ' and Konets6 = 9, this test wins and both Konets5
                                                                                    ' and Konets1 become 9.
                                                                                    If n1 = Konets4 Then
                                                                                        Konets5 = n2
                                                                                        Konets1 = Konets6
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                If flagBreak = 0 Then
                                                                                    ' Example: Konets4 = 5 and Konets6 = 9, with columns
                                                                                    ' 4 and 5 equal to 9 and 3. The first test fails,
                                                                                    ' and this one sets Konets5 = 3 and Konets1 = 5.
                                                                                    If n1 = Konets6 Then
                                                                                        Konets5 = n2
                                                                                        Konets1 = Konets4
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                If flagBreak = 0 Then
                                                                                    ' Column 5 is compared only after both column 4
                                                                                    ' tests fail. Example: columns 4 and 5 are 2 and 5
                                                                                    ' with Konets4 = 5 and Konets6 = 9, so this test
                                                                                    ' sets Konets5 = 2 and Konets1 = 9.
                                                                                    If n2 = Konets4 Then
                                                                                        Konets5 = n1
                                                                                        Konets1 = Konets6
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                If flagBreak = 0 Then
                                                                                    ' This is the last chance for the row. If column 5
                                                                                    ' equals Konets6, column 4 becomes the partner and
                                                                                    ' Konets4 is the unmatched end.
                                                                                    If n2 = Konets6 Then
                                                                                        Konets5 = n1
                                                                                        Konets1 = Konets4
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                ' A row in which neither column matches either end
                                                                                ' value leaves flagBreak at 0 and is passed over.
                                                                                ' Konets5 and Konets1 may still hold values from an
                                                                                ' earlier row, but they are read only when flagBreak
                                                                                ' is 1.
                                                                                If flagBreak = 1 Then
                                                                                    ' C1 is this row's column 1. P_O_Z_I_C__I__G_R_O_K
                                                                                    ' keeps its column 0 as the key for the 20-table
                                                                                    ' lookup.
                                                                                    C1 = vPozicIgrok24(j1, 1)
                                                                                    Prize15 = vPozicIgrok24(j1, 4)
                                                                                    Prize27 = vPozicIgrok24(j1, 5)
                                                                                    Ochko9 = vPozicIgrok24(j1, 2)
                                                                                    n5 = vPozicIgrok24(j1, 3)
                                                                                    P_O_Z_I_C__I__G_R_O_K = vPozicIgrok24(j1, 0)
                                                                                    ' The row's column 1 value and both derived values,
                                                                                    ' the partner and the unmatched end, must all pass
                                                                                    ' fAdvantage_loss before the final lookup is tried.
                                                                                    If Not f2.fAdvantage_loss(C1) And
                                                                                       Not f2.fAdvantage_loss(Konets5) And
                                                                                       Not f2.fAdvantage_loss(Konets1) Then
                                                                                        If True Then
                                                                                            If True Then
                                                                                                If True Then
                                                                                                    ' Scans all vNumPozicIgrok20 rows for those whose
                                                                                                    ' column 0 equals column 0 of the matched 24-table
                                                                                                    ' row. More than one such row may be tested.
                                                                                                    For i3 = 0 To vNumPozicIgrok20 - 1
                                                                                                        n1 = vPozicIgrok20(i3, 0)
                                                                                                        Select Case n1
                                                                                                            Case P_O_Z_I_C__I__G_R_O_K
                                                                                                                n6 = vPozicIgrok20(i3, 0)
                                                                                                                p1 = vPozicIgrok20(i3, 1)
                                                                                                                Prize8 = vPozicIgrok20(i3, 3)
                                                                                                                Prize9 = vPozicIgrok20(i3, 4)
                                                                                                                Konets3 = vPozicIgrok20(i3, 5)
                                                                                                                ' The chain is complete when column 1 of the
                                                                                                                ' 20-table row equals Konets5, the partner value
                                                                                                                ' found in the column 4/5 pair. Example: with
                                                                                                                ' Konets5 = 3, a 20-table row (key, 3, ...)
                                                                                                                ' succeeds.
                                                                                                                If Konets5 = p1 Then
                                                                                                                    ' n1 holds column 0 of the 20-table row, which
                                                                                                                    ' equals column 0 of the matched 24-table row, so
                                                                                                                    ' that shared key is the value stored.
                                                                                                                    vPozicIgrok = n1
                                                                                                                    ' vFlag3 = 1 records that a chain was found. This
                                                                                                                    ' routine never clears it, so a 1 left from before
                                                                                                                    ' the call cannot be told apart from a new find.
                                                                                                                    vFlag3 = 1
                                                                                                                    ' Exit Sub leaves every loop at once. The first
                                                                                                                    ' complete chain in row order wins, and later
                                                                                                                    ' candidates are never examined.
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    End If
                Next
            End If
        End If

        ' Side 1 repeats the side 2 search step for step on the vPozicProtivnik15, 24 and 20
        ' tables. It reads the same columns, uses the same partner logic and returns early in the
        ' same way.
        If n = 1 Then
            ' Runs only when Protivnik equals "+". Since n cannot be both 1 and 2, at most one of
            ' the two searches runs per call.
            If (Protivnik = "+") Then
                ' Rows 0 to vNumPozicProtivnik15 - 1 are read, so that count must fit the array;
                ' zero rows means no search and no change to the outputs.
                For j = 0 To vNumPozicProtivnik15 - 1
                    Konets2 = vPozicProtivnik15(j, 0)
                    Konets4 = vPozicProtivnik15(j, 1)
                    Konets6 = vPozicProtivnik15(j, 2)
                    Prize21 = vPozicProtivnik15(j, 6)
                    Prize23 = vPozicProtivnik15(j, 7)
                    Ochko = vPozicProtivnik15(j, 3)
                    ' On this side every screening call uses fAdvantage_prize_4Z in place of
                    ' fAdvantage_loss, applied to the same columns. A row is skipped when either
                    ' column 6 or column 7 returns True.
                    If Not f2.fAdvantage_prize_4Z(Prize21) And Not f2.fAdvantage_prize_4Z(Prize23) Then
                        If True Then
                            ' Every 24-table row whose column 0 equals the 15-table start value
                            ' Konets2 is tried, in row order.
                            For i = 0 To vNumPozicProtivnik24 - 1
                                n1 = vPozicProtivnik24(i, 0)
                                Select Case n1
                                    Case Konets2
                                        ' As on side 2, the column 1 value K1 keys the next scan
                                        ' of this table.
                                        K1 = vPozicProtivnik24(i, 1)
                                        Prize13 = vPozicProtivnik24(i, 4)
                                        Prize25 = vPozicProtivnik24(i, 5)
                                        Ochko7 = vPozicProtivnik24(i, 2)
                                        n3 = vPozicProtivnik24(i, 3)
                                        Pozic_I_G_R_O_K = vPozicProtivnik24(i, 0)
                                        ' Columns 4 and 5 of the matched row must both pass
                                        ' fAdvantage_prize_4Z before the chain continues.
                                        If Not f2.fAdvantage_prize_4Z(Prize13) And Not f2.fAdvantage_prize_4Z(Prize25) Then
                                            If True Then
                                                If True Then
                                                    If True Then
                                                        ' Second pass over vPozicProtivnik24, keyed on K1,
                                                        ' following the same column 0 to column 1 link as
                                                        ' side 2.
                                                        For k = 0 To vNumPozicProtivnik24 - 1
                                                            n1 = vPozicProtivnik24(k, 0)
                                                            Select Case n1
                                                                Case K1
                                                                    K2 = vPozicProtivnik24(k, 1)
                                                                    Prize14 = vPozicProtivnik24(k, 4)
                                                                    Prize26 = vPozicProtivnik24(k, 5)
                                                                    Ochko8 = vPozicProtivnik24(k, 2)
                                                                    n4 = vPozicProtivnik24(k, 3)
                                                                    Pozic_P_R_O_T_I_V_N_I_K = vPozicProtivnik24(k, 0)
                                                                    ' fCourseIsResolved_2 receives n = 1 here instead of
                                                                    ' 2, with n1 equal to K1. Column 1, 4 and 5 of the
                                                                    ' row are screened with fAdvantage_prize_4Z.
                                                                    If Not f2.fCourseIsResolved_2(n1, n) And
                                                                       Not f2.fAdvantage_prize_4Z(K2) And
                                                                       Not f2.fAdvantage_prize_4Z(Prize14) And
                                                                       Not f2.fAdvantage_prize_4Z(Prize26) Then
                                                                        If True Then
                                                                            ' Again covers the whole table, independent of rows
                                                                            ' i and k. Matches depend only on Konets4 and
                                                                            ' Konets6 from the current 15-table row.
                                                                            For j1 = 0 To vNumPozicProtivnik24 - 1
                                                                                n1 = vPozicProtivnik24(j1, 4)
                                                                                n2 = vPozicProtivnik24(j1, 5)
                                                                                ' The same ordered tests as side 2 apply: the first
                                                                                ' match sets Konets5 to the partner in the column
                                                                                ' 4/5 pair and Konets1 to the unmatched end value.
                                                                                ' Example: ends 5 and 9 with columns 9 and 3 give
                                                                                ' Konets5 = 3 and Konets1 = 5.
                                                                                flagBreak = 0
                                                                                If flagBreak = 0 Then
                                                                                    If n1 = Konets4 Then
                                                                                        Konets5 = n2
                                                                                        Konets1 = Konets6
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                If flagBreak = 0 Then
                                                                                    If n1 = Konets6 Then
                                                                                        Konets5 = n2
                                                                                        Konets1 = Konets4
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                If flagBreak = 0 Then
                                                                                    If n2 = Konets4 Then
                                                                                        Konets5 = n1
                                                                                        Konets1 = Konets6
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                If flagBreak = 0 Then
                                                                                    If n2 = Konets6 Then
                                                                                        Konets5 = n1
                                                                                        Konets1 = Konets4
                                                                                        flagBreak = 1
                                                                                    End If
                                                                                End If

                                                                                ' Rows with no match leave flagBreak at 0 and are
                                                                                ' skipped. A matched row supplies column 1 for
                                                                                ' screening and column 0 as the lookup key.
                                                                                If flagBreak = 1 Then
                                                                                    C1 = vPozicProtivnik24(j1, 1)
                                                                                    Prize15 = vPozicProtivnik24(j1, 4)
                                                                                    Prize27 = vPozicProtivnik24(j1, 5)
                                                                                    Ochko9 = vPozicProtivnik24(j1, 2)
                                                                                    n5 = vPozicProtivnik24(j1, 3)
                                                                                    P_O_Z_I_C__I__G_R_O_K = vPozicProtivnik24(j1, 0)
                                                                                    ' The row's column 1, the partner and the unmatched
                                                                                    ' end must all pass fAdvantage_prize_4Z.
                                                                                    If Not f2.fAdvantage_prize_4Z(C1) And
                                                                                       Not f2.fAdvantage_prize_4Z(Konets5) And
                                                                                       Not f2.fAdvantage_prize_4Z(Konets1) Then
                                                                                        If True Then
                                                                                            If True Then
                                                                                                If True Then
                                                                                                    ' Looks up vPozicProtivnik20 rows whose column 0
                                                                                                    ' equals column 0 of the matched 24-table row.
                                                                                                    For i3 = 0 To vNumPozicProtivnik20 - 1
                                                                                                        n1 = vPozicProtivnik20(i3, 0)
                                                                                                        Select Case n1
                                                                                                            Case P_O_Z_I_C__I__G_R_O_K
                                                                                                                n6 = vPozicProtivnik20(i3, 0)
                                                                                                                p1 = vPozicProtivnik20(i3, 1)
                                                                                                                Prize8 = vPozicProtivnik20(i3, 3)
                                                                                                                Prize9 = vPozicProtivnik20(i3, 4)
                                                                                                                Konets3 = vPozicProtivnik20(i3, 5)
                                                                                                                ' Success needs column 1 of the 20-table row to
                                                                                                                ' equal Konets5, exactly as on side 2.
                                                                                                                If Konets5 = p1 Then
                                                                                                                    ' This side also writes its result to vPozicIgrok,
                                                                                                                    ' together with vFlag3 = 1. Callers therefore read
                                                                                                                    ' the same variables whichever side found the chain.
                                                                                                                    vPozicIgrok = n1
                                                                                                                    vFlag3 = 1
                                                                                                                    ' As on side 2, the first complete chain ends the
                                                                                                                    ' routine, so table row order decides which key is
                                                                                                                    ' reported.
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                        End Select
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    End If
                Next
            End If
        End If

    End Sub
End Class
