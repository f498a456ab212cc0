' Searches the row tables in myGlobalData for a candidate position that satisfies a long chain of
' linked row matches. On the first success it stores that candidate in myGlobalData.vPozicIgrok,
' sets vFlag3 to 1 and returns. Both subs start from each vPozicProtivnik20 row: its column 0
' value L1 must also head a vPozicProtivnik30 row and appear in a vPozicProtivnik13 row, and from
' there further tables are walked, each step keeping only rows whose key column equals a value
' left over from the previous row. At every step, small flag-guarded If cascades pick out the row
' members not yet used, and those members must return False from
' myGlobalData.f2.fAdvantage_prize_4Z. The tables and their vNum counts are only read, so they
' must be filled before either sub runs; when nothing matches, vPozicIgrok and vFlag3 keep
' whatever values they already had.
Partial Public Class myPriv1

    ''' <summary>
    ''' Follows the chain vPozicProtivnik20, 30, 13, 27, 15, a second pass over 27, then 20 again,
    ''' with nested For loops so every combination of matching rows is tried in table order. A
    ''' candidate L1 wins when every derived leftover value fails fAdvantage_prize_4Z, the two
    ''' vPozicProtivnik27 rows share one member of their column 1 and 2 pairs, and
    ''' fCourseIsResolved_2(L1, 2) returns True. The first winner found ends the sub, so earlier
    ''' rows in each table take priority.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13Z_Plus_11B_12_23Z_Plus_11B_24Z_Plus_12_24Z_Plus_13Z_23Z()

        ' These names are scratch slots shared by all nesting levels. i1 is overwritten at each
        ' level with the current row's column 0. i8 to i11 and L11 first hold vPozicProtivnik13
        ' fields but are reassigned deeper down, so a value read at one level cannot be relied on
        ' after a deeper level has run.
        Dim i, L, i1, L1, i2, L2 As Integer
        Dim i21, L21, L22 As Integer

        ' With a zero count the loop runs no times (0 To -1), leaving vPozicIgrok and vFlag3
        ' untouched. The table must have at least as many rows as the count and at least six
        ' columns, or the reads below raise an index error.
        For L = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' Column 0 is the candidate L1 that is reported on success; column 1 is only used in
            ' the entry test.
            L1 = myGlobalData.vPozicProtivnik20(L, 0)
            i = myGlobalData.vPozicProtivnik20(L, 1)
            i21 = myGlobalData.vPozicProtivnik20(L, 3)
            L21 = myGlobalData.vPozicProtivnik20(L, 4)
            L22 = myGlobalData.vPozicProtivnik20(L, 5)

            ' Visual Basic does not reset locals declared inside a loop body on each iteration, so
            ' each of these is assigned below before it is read for the current candidate.
            Dim L3 As Integer
            Dim i3 As Integer

            Dim L4 As Integer
            Dim i4 As Integer
            Dim L5 As Integer
            Dim i5 As Integer

            Dim L7 As Integer
            Dim i7 As Integer

            Dim L6 As Integer
            Dim i6 As Integer

            Dim i8 As Integer
            Dim i9 As Integer
            Dim i10 As Integer

            Dim L8 As Integer
            Dim L9 As Integer
            Dim L10 As Integer

            Dim i11 As Integer
            Dim L11 As Integer

            Dim i12 As Integer
            Dim L12 As Integer

            Dim i13 As Integer
            Dim L13 As Integer

            Dim i14 As Integer
            Dim L14 As Integer

            Dim i15 As Integer
            Dim L15 As Integer

            Dim i16 As Integer
            Dim L16 As Integer

            Dim i17 As Integer
            Dim L17 As Integer

            Dim i18 As Integer
            Dim L18 As Integer

            Dim i19 As Integer
            Dim L19 As Integer

            Dim i20 As Integer
            Dim L20 As Integer

            Dim L23 As Integer

            Dim i22 As Integer
            Dim i23 As Integer

            ' Visual Basic And does not short-circuit, so fAdvantage_prize_4Z(i) is called even
            ' when fPosRoundPos(L1, i) is False. Only candidates that pass both tests go on to the
            ' deeper search.
            If myGlobalData.f2.fPosRoundPos(L1, i) And myGlobalData.f2.fAdvantage_prize_4Z(i) = False Then
                ' Nothing but column 0 of vPozicProtivnik30 is read, so this loop only tests that
                ' L1 heads some row there. If L1 heads several rows, the whole inner search is
                ' repeated once per row with the same outcome.
                For L2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    i1 = myGlobalData.vPozicProtivnik30(L2, 0)
                    If i1 = L1 Then

                        ''' 0.0.18.14Z+14.11B+11B.13Z
                        For L3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            ' Scans vPozicProtivnik13 for rows that contain L1 in member column 0,
                            ' 3, 4 or 5. Each row must have at least ten columns, because columns
                            ' 8 and 9 are read as well.
                            i1 = myGlobalData.vPozicProtivnik13(L3, 0)
                            If L1 = i1 Or L1 = myGlobalData.vPozicProtivnik13(L3, 3) Or L1 = myGlobalData.vPozicProtivnik13(L3, 4) Or L1 = myGlobalData.vPozicProtivnik13(L3, 5) Then
                                ' The four member columns are copied so the cascade below can find
                                ' which one equals L1 and keep the other three.
                                i8 = myGlobalData.vPozicProtivnik13(L3, 0)
                                i9 = myGlobalData.vPozicProtivnik13(L3, 3)
                                i10 = myGlobalData.vPozicProtivnik13(L3, 4)
                                i11 = myGlobalData.vPozicProtivnik13(L3, 5)
                                ' Columns 8 and 9 are not members; they only gate the row, which
                                ' is dropped if either returns True from fAdvantage_prize_4Z.
                                L8 = myGlobalData.vPozicProtivnik13(L3, 8)
                                L11 = myGlobalData.vPozicProtivnik13(L3, 9)
                                If myGlobalData.f2.fAdvantage_prize_4Z(L8) = False And myGlobalData.f2.fAdvantage_prize_4Z(L11) = False Then

                                    ''' 0.0.18.14Z+14.11B+11B.13Z
                                    i2 = 0
                                    ' Each block runs only while i2 is still 0, so the first
                                    ' matching column wins when L1 repeats within the row. The
                                    ' three members other than L1 go to i4, i5 and i6, and i1 here
                                    ' still holds column 0. Example: members 5, 7, 9, 11 with L1 =
                                    ' 7 set i4 = 5, i5 = 9, i6 = 11.
                                    If i2 = 0 Then
                                        If L1 = i1 Then
                                            i4 = i9
                                            i5 = i10
                                            i6 = i11
                                            i2 = 1
                                        End If
                                    End If
                                    If i2 = 0 Then
                                        If L1 = i9 Then
                                            i4 = i1
                                            i5 = i10
                                            i6 = i11
                                            i2 = 1
                                        End If
                                    End If
                                    If i2 = 0 Then
                                        If L1 = i10 Then
                                            i4 = i1
                                            i5 = i9
                                            i6 = i11
                                            i2 = 1
                                        End If
                                    End If
                                    If i2 = 0 Then
                                        If L1 = i11 Then
                                            i4 = i1
                                            i5 = i9
                                            i6 = i10
                                            i2 = 1
                                        End If
                                    End If

                                    ' The row filter above guarantees that L1 equals one of the
                                    ' four members, so i2 is always 1 here. The If 1 = 1 test is
                                    ' always true as well, so the search always continues into
                                    ' vPozicProtivnik27.
                                    If i2 = 1 Then
                                        If 1 = 1 Then
                                            ' Looks for vPozicProtivnik27 rows headed by any of
                                            ' the three remaining members; each such row becomes
                                            ' the first of the two vPozicProtivnik27 rows compared
                                            ' later.
                                            For L7 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                i1 = myGlobalData.vPozicProtivnik27(L7, 0)
                                                If i1 = i4 Or i1 = i5 Or i1 = i6 Then
                                                    ' Columns 1 and 2 (L12, i13) form the pair later
                                                    ' matched against the second vPozicProtivnik27 row.
                                                    ' Columns 3 and 4 (L13, L14) are the values that the
                                                    ' vPozicProtivnik15 row must avoid and that the
                                                    ' second vPozicProtivnik27 row must not repeat as a
                                                    ' pair.
                                                    i12 = myGlobalData.vPozicProtivnik27(L7, 0)
                                                    L12 = myGlobalData.vPozicProtivnik27(L7, 1)
                                                    i13 = myGlobalData.vPozicProtivnik27(L7, 2)
                                                    L13 = myGlobalData.vPozicProtivnik27(L7, 3)
                                                    L14 = myGlobalData.vPozicProtivnik27(L7, 4)
                                                    If 1 = 1 Then

                                                        ''' 0.0.18.14Z+14.11B+11B.13Z.12.23Z

                                                        i3 = 0
                                                        ' The cascade stores the two members other than this
                                                        ' row's head in i7 and i8, so i8 loses the
                                                        ' vPozicProtivnik13 value it held. Example: i4 = 5,
                                                        ' i5 = 9, i6 = 11 with the row headed by 9 gives i7
                                                        ' = 5 and i8 = 11. Because the row filter guarantees
                                                        ' a match, i3 always reaches 1.
                                                        If i3 = 0 Then
                                                            If i1 = i4 Then
                                                                i7 = i5
                                                                i8 = i6
                                                                i3 = 1
                                                            End If
                                                        End If
                                                        If i3 = 0 Then
                                                            If i1 = i5 Then
                                                                i7 = i4
                                                                i8 = i6
                                                                i3 = 1
                                                            End If
                                                        End If
                                                        If i3 = 0 Then
                                                            If i1 = i6 Then
                                                                i7 = i4
                                                                i8 = i5
                                                                i3 = 1
                                                            End If
                                                        End If

                                                        If i3 = 1 Then
                                                            If 1 = 1 Then
                                                                ' vPozicProtivnik15 rows headed by either remaining
                                                                ' member are tried. i14 keeps that head so that the
                                                                ' second vPozicProtivnik27 pass can look for a row
                                                                ' with the same head.
                                                                For L4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                    i1 = myGlobalData.vPozicProtivnik15(L4, 0)
                                                                    If i1 = i7 Or i1 = i8 Then
                                                                        i14 = myGlobalData.vPozicProtivnik15(L4, 0)
                                                                        L15 = myGlobalData.vPozicProtivnik15(L4, 1)
                                                                        i15 = myGlobalData.vPozicProtivnik15(L4, 2)
                                                                        ' Columns 6 and 7 only gate the row through
                                                                        ' fAdvantage_prize_4Z. Column 3 (i16) is compared
                                                                        ' with the first vPozicProtivnik27 row, and columns
                                                                        ' 1 and 2 (L15, i15) form the pair resolved against
                                                                        ' the final vPozicProtivnik20 row.
                                                                        L16 = myGlobalData.vPozicProtivnik15(L4, 6)
                                                                        L17 = myGlobalData.vPozicProtivnik15(L4, 7)
                                                                        i16 = myGlobalData.vPozicProtivnik15(L4, 3)
                                                                        ' The row is kept only if its column 3 differs from
                                                                        ' both column 3 and column 4 of the first
                                                                        ' vPozicProtivnik27 row, and neither gate column
                                                                        ' returns True. Example: L13 = 2, L14 = 6 rejects
                                                                        ' i16 = 6 but accepts i16 = 4.
                                                                        If (i16 <> L13 And i16 <> L14 And myGlobalData.f2.fAdvantage_prize_4Z(L16) = False And myGlobalData.f2.fAdvantage_prize_4Z(L17) = False) Then

                                                                            ''' 0.0.18.14Z+14.11B+11B.13Z.12.23Z-15Z

                                                                            i22 = 0
                                                                            ' i9 becomes whichever of i7 and i8 does not head
                                                                            ' this vPozicProtivnik15 row, which is the last
                                                                            ' unused member of the original vPozicProtivnik13
                                                                            ' row. Example: i7 = 5, i8 = 11 and a row headed by
                                                                            ' 11 give i9 = 5.
                                                                            If i22 = 0 Then
                                                                                If i1 = i7 Then
                                                                                    i9 = i8
                                                                                    i22 = 1
                                                                                End If
                                                                            End If
                                                                            If i22 = 0 Then
                                                                                If i1 = i8 Then
                                                                                    i9 = i7
                                                                                    i22 = 1
                                                                                End If
                                                                            End If

                                                                            If i22 = 1 Then
                                                                                If 1 = 1 Then
                                                                                    ' Second pass over vPozicProtivnik27, this time for
                                                                                    ' rows headed by i14. Because i14 is one of i7 and
                                                                                    ' i8, this row's head always differs from the first
                                                                                    ' vPozicProtivnik27 row's head.
                                                                                    For L5 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                                        i1 = myGlobalData.vPozicProtivnik27(L5, 0)
                                                                                        If i1 = i14 Then
                                                                                            ' Columns 1 and 2 (L9, i20) form the second pair for
                                                                                            ' the shared-value test, and columns 3 and 4 (L10,
                                                                                            ' L23) are checked against the first row and against
                                                                                            ' i16.
                                                                                            i17 = myGlobalData.vPozicProtivnik27(L5, 0)
                                                                                            L9 = myGlobalData.vPozicProtivnik27(L5, 1)
                                                                                            i20 = myGlobalData.vPozicProtivnik27(L5, 2)
                                                                                            L10 = myGlobalData.vPozicProtivnik27(L5, 3)
                                                                                            L23 = myGlobalData.vPozicProtivnik27(L5, 4)
                                                                                            ' A row whose columns 3 and 4 are the same pair as
                                                                                            ' the first vPozicProtivnik27 row, in either order,
                                                                                            ' falls into the empty Then branch and is skipped.
                                                                                            ' Any other row is used only when neither column
                                                                                            ' equals i16. Example: with L13 = 2 and L14 = 6, a
                                                                                            ' row with 6 and 2 is skipped, while one with 2 and
                                                                                            ' 5 passes if i16 is neither 2 nor 5.
                                                                                            If (L10 = L13 And L23 = L14) Or (L10 = L14 And L23 = L13) Then
                                                                                            ElseIf (L10 <> i16 And L23 <> i16) Then

                                                                                                ''' 0.0.18.14Z+14.11B+11B.13Z.12.23Z-15Z-27Z

                                                                                                For L6 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                    i1 = myGlobalData.vPozicProtivnik20(L6, 0)
                                                                                                    If i1 = i9 Then
                                                                                                        i18 = myGlobalData.vPozicProtivnik20(L6, 0)
                                                                                                        L18 = myGlobalData.vPozicProtivnik20(L6, 1)
                                                                                                        i19 = myGlobalData.vPozicProtivnik20(L6, 3)
                                                                                                        L19 = myGlobalData.vPozicProtivnik20(L6, 4)
                                                                                                        L20 = myGlobalData.vPozicProtivnik20(L6, 5)
                                                                                                        If 1 = 1 Then

                                                                                                            ''' 0.0.18.14Z+14.11B+11B.13Z.12.23Z-15Z-27Z-20Z

                                                                                                            i23 = 0
                                                                                                            ' i10 becomes the member of the vPozicProtivnik15
                                                                                                            ' pair (L15, i15) that differs from L18. If L18
                                                                                                            ' equals neither, i23 stays 0 and the row adds
                                                                                                            ' nothing. Example: L15 = 4, i15 = 8, L18 = 8 gives
                                                                                                            ' i10 = 4. When L15 equals i15, the first block
                                                                                                            ' wins.
                                                                                                            If i23 = 0 Then
                                                                                                                If L18 = L15 Then
                                                                                                                    i10 = i15
                                                                                                                    i23 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If i23 = 0 Then
                                                                                                                If L18 = i15 Then
                                                                                                                    i10 = L15
                                                                                                                    i23 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If i23 = 1 Then

                                                                                                                ' The leftover of the vPozicProtivnik15 pair must
                                                                                                                ' also return False from fAdvantage_prize_4Z before
                                                                                                                ' the two vPozicProtivnik27 rows are compared.
                                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(i10) = False Then

                                                                                                                    ' i3 is reused as a fresh flag; the earlier cascade
                                                                                                                    ' left it at 1, so this reset is what lets the
                                                                                                                    ' blocks below run instead of keeping stale i11 and
                                                                                                                    ' L11 values.
                                                                                                                    i3 = 0
                                                                                                                    ' Looks for a value shared by the first row's pair
                                                                                                                    ' (L12, i13) and the second row's pair (L9, i20),
                                                                                                                    ' then keeps the unshared member of each: i11 from
                                                                                                                    ' the first row and L11 from the second. Checks run
                                                                                                                    ' in the order L9 against L12, L9 against i13, i20
                                                                                                                    ' against L12, then i20 against i13, and the first
                                                                                                                    ' hit wins. Example: pairs (3, 7) and (7, 10) meet
                                                                                                                    ' on 7, giving i11 = 3 and L11 = 10.
                                                                                                                    If i3 = 0 Then
                                                                                                                        If L9 = L12 Then
                                                                                                                            i11 = i13
                                                                                                                            L11 = i20
                                                                                                                            i3 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If i3 = 0 Then
                                                                                                                        If L9 = i13 Then
                                                                                                                            i11 = L12
                                                                                                                            L11 = i20
                                                                                                                            i3 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If i3 = 0 Then
                                                                                                                        If i20 = L12 Then
                                                                                                                            i11 = i13
                                                                                                                            L11 = L9
                                                                                                                            i3 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If i3 = 0 Then
                                                                                                                        If i20 = i13 Then
                                                                                                                            i11 = L12
                                                                                                                            L11 = L9
                                                                                                                            i3 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    ' If the pairs share no value, i3 stays 0 and this
                                                                                                                    ' combination is abandoned; otherwise both unshared
                                                                                                                    ' members must return False from
                                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                                    If i3 = 1 Then
                                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(i11) = False And myGlobalData.f2.fAdvantage_prize_4Z(L11) = False Then
                                                                                                                            ' fCourseIsResolved_2(L1, 2) is the last gate. When
                                                                                                                            ' it returns False the loops simply continue, so the
                                                                                                                            ' same L1 can be re-tested with other row
                                                                                                                            ' combinations, each one calling this function
                                                                                                                            ' again.
                                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(L1, 2) Then
                                                                                                                                ' On success the candidate becomes vPozicIgrok and
                                                                                                                                ' vFlag3 is set to 1. Exit Sub leaves every nested
                                                                                                                                ' loop at once, so no later candidate can overwrite
                                                                                                                                ' the result.
                                                                                                                                myGlobalData.vPozicIgrok = L1
                                                                                                                                vFlag3 = 1
                                                                                                                                Exit Sub
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                Next L6

                                                                                            End If
                                                                                        End If
                                                                                    Next L5
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next L4
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next L7
                                        End If
                                    End If

                                End If
                            End If
                        Next L3
                    End If
                Next L2
            End If
        Next L

    End Sub


    ''' <summary>
    ''' Uses the same search pattern over a longer chain: vPozicProtivnik20, 30, 13, then 15, 24, a
    ''' second 15 pass, 12 and finally 20. The chain ends in a check that L1 is one of the two
    ''' values of the vPozicProtivnik12 triple that do not head the final vPozicProtivnik20 row.
    ''' Success again needs every leftover value to fail fAdvantage_prize_4Z and
    ''' fCourseIsResolved_2(L1, 2) to return True. The first success in loop order sets vPozicIgrok
    ''' and vFlag3 and returns.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_11_Plus_11B_12_Plus_12_13_Plus_11B_22_Plus_22_11_Plus_11_24Z()

        ' As in the other sub, these names are shared scratch slots. i1 takes each level's column
        ' 0, and i7 to i10 first hold the vPozicProtivnik13 row but are reassigned as the search
        ' goes deeper.
        Dim i, L, i1, L1, i2, L2 As Integer
        Dim i21, L21, L22 As Integer

        ' A zero count skips the whole search. Otherwise each vPozicProtivnik20 row supplies a
        ' candidate L1 from column 0 and the value i from column 1 for the entry test.
        For L = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            L1 = myGlobalData.vPozicProtivnik20(L, 0)
            i = myGlobalData.vPozicProtivnik20(L, 1)
            i21 = myGlobalData.vPozicProtivnik20(L, 3)
            L21 = myGlobalData.vPozicProtivnik20(L, 4)
            L22 = myGlobalData.vPozicProtivnik20(L, 5)

            Dim L3 As Integer
            Dim i3 As Integer

            Dim L4 As Integer
            Dim i4 As Integer

            Dim L5 As Integer
            Dim i5 As Integer

            Dim L6 As Integer
            Dim i6 As Integer

            Dim L7 As Integer
            Dim i7 As Integer

            Dim L8 As Integer
            Dim i8 As Integer

            Dim i9 As Integer

            Dim L10 As Integer
            Dim i10 As Integer

            Dim L11 As Integer
            Dim i11 As Integer

            Dim L12 As Integer
            Dim i12 As Integer

            Dim L13 As Integer
            Dim i13 As Integer

            Dim L14 As Integer
            Dim i14 As Integer

            Dim i15 As Integer
            Dim L15 As Integer

            Dim i16 As Integer
            Dim L16 As Integer

            Dim i17 As Integer
            Dim L17 As Integer

            Dim L18 As Integer
            Dim i18 As Integer

            Dim L19 As Integer
            Dim i19 As Integer

            Dim L20 As Integer
            Dim i20 As Integer

            Dim L23 As Integer
            Dim L24 As Integer
            Dim L25 As Integer
            Dim L26 As Integer
            Dim L27 As Integer
            Dim L28 As Integer
            Dim L29 As Integer
            Dim L30 As Integer
            Dim L31 As Integer
            Dim L32 As Integer
            Dim L33 As Integer

            Dim i22 As Integer
            Dim i23 As Integer
            Dim i24 As Integer
            Dim i25 As Integer
            Dim i26 As Integer
            Dim i27 As Integer

            ' Non-short-circuit And: both f2 calls run for every row, and only a candidate that
            ' passes both enters the deeper loops.
            If myGlobalData.f2.fPosRoundPos(L1, i) And myGlobalData.f2.fAdvantage_prize_4Z(i) = False Then
                ' Only column 0 of vPozicProtivnik30 is read, so this works as a membership test
                ' for L1, repeated once per duplicate row.
                For L2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    i1 = myGlobalData.vPozicProtivnik30(L2, 0)
                    If i1 = L1 Then

                        ''' 0.0.18.14Z+14.11B+11B.13Z
                        For L3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            i1 = myGlobalData.vPozicProtivnik13(L3, 0)
                            ' A vPozicProtivnik13 row qualifies when L1 is one of its member
                            ' columns 0, 3, 4 or 5; its columns 8 and 9 (L7, L10) must both fail
                            ' fAdvantage_prize_4Z.
                            If L1 = i1 Or L1 = myGlobalData.vPozicProtivnik13(L3, 3) Or L1 = myGlobalData.vPozicProtivnik13(L3, 4) Or L1 = myGlobalData.vPozicProtivnik13(L3, 5) Then
                                i7 = myGlobalData.vPozicProtivnik13(L3, 0)
                                i8 = myGlobalData.vPozicProtivnik13(L3, 3)
                                i9 = myGlobalData.vPozicProtivnik13(L3, 4)
                                i10 = myGlobalData.vPozicProtivnik13(L3, 5)
                                L7 = myGlobalData.vPozicProtivnik13(L3, 8)
                                L10 = myGlobalData.vPozicProtivnik13(L3, 9)
                                If myGlobalData.f2.fAdvantage_prize_4Z(L7) = False And myGlobalData.f2.fAdvantage_prize_4Z(L10) = False Then

                                    '   0.0.18.14Z+14.11B+11B.13Z
                                    i2 = 0
                                    ' The first column equal to L1 wins, and the other three
                                    ' members go to i4, i5 and i6. Example: members 5, 7, 9, 11
                                    ' with L1 = 11 give i4 = 5, i5 = 7, i6 = 9. Since the row
                                    ' filter guarantees a match, i2 always ends at 1.
                                    If i2 = 0 Then
                                        If L1 = i1 Then
                                            i4 = i8
                                            i5 = i9
                                            i6 = i10
                                            i2 = 1
                                        End If
                                    End If
                                    If i2 = 0 Then
                                        If L1 = i8 Then
                                            i4 = i1
                                            i5 = i9
                                            i6 = i10
                                            i2 = 1
                                        End If
                                    End If
                                    If i2 = 0 Then
                                        If L1 = i9 Then
                                            i4 = i1
                                            i5 = i8
                                            i6 = i10
                                            i2 = 1
                                        End If
                                    End If
                                    If i2 = 0 Then
                                        If L1 = i10 Then
                                            i4 = i1
                                            i5 = i8
                                            i6 = i9
                                            i2 = 1
                                        End If
                                    End If

                                    If i2 = 1 Then
                                        If 1 = 1 Then
                                            ' Unlike the other sub, the next step goes straight to
                                            ' vPozicProtivnik15, keeping rows headed by any of the
                                            ' three remaining members.
                                            For L4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                i1 = myGlobalData.vPozicProtivnik15(L4, 0)
                                                If i1 = i4 Or i1 = i5 Or i1 = i6 Then
                                                    ' Columns 1 and 2 (L11, i12) become the keys for
                                                    ' vPozicProtivnik24. Columns 6 and 7 (L12, L13) gate
                                                    ' the row and are later compared with the second
                                                    ' vPozicProtivnik15 row. Column 3 (L14) is the value
                                                    ' that the second vPozicProtivnik15 row must repeat.
                                                    i11 = myGlobalData.vPozicProtivnik15(L4, 0)
                                                    L11 = myGlobalData.vPozicProtivnik15(L4, 1)
                                                    i12 = myGlobalData.vPozicProtivnik15(L4, 2)
                                                    L12 = myGlobalData.vPozicProtivnik15(L4, 6)
                                                    L13 = myGlobalData.vPozicProtivnik15(L4, 7)
                                                    L14 = myGlobalData.vPozicProtivnik15(L4, 3)
                                                    If myGlobalData.f2.fAdvantage_prize_4Z(L12) = False And myGlobalData.f2.fAdvantage_prize_4Z(L13) = False Then

                                                        '   0.0.18.14Z+14.11B+11B.13Z-15Z

                                                        i3 = 0
                                                        ' i7 and i8 are overwritten with the two members not
                                                        ' heading this row. Example: i4 = 5, i5 = 7, i6 = 9
                                                        ' and a row headed by 5 give i7 = 7, i8 = 9.
                                                        If i3 = 0 Then
                                                            If i1 = i4 Then
                                                                i7 = i5
                                                                i8 = i6
                                                                i3 = 1
                                                            End If
                                                        End If
                                                        If i3 = 0 Then
                                                            If i1 = i5 Then
                                                                i7 = i4
                                                                i8 = i6
                                                                i3 = 1
                                                            End If
                                                        End If
                                                        If i3 = 0 Then
                                                            If i1 = i6 Then
                                                                i7 = i4
                                                                i8 = i5
                                                                i3 = 1
                                                            End If
                                                        End If

                                                        If i3 = 1 Then
                                                            If 1 = 1 Then
                                                                ' vPozicProtivnik24 rows are tried when headed by
                                                                ' either value of the vPozicProtivnik15 pair (L11,
                                                                ' i12).
                                                                For L5 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                    i1 = myGlobalData.vPozicProtivnik24(L5, 0)
                                                                    If i1 = L11 Or i1 = i12 Then
                                                                        ' Columns 1, 4 and 5 (i13, L15, L16) only gate the
                                                                        ' row, while columns 2 and 3 (L17, L18) are compared
                                                                        ' with L14.
                                                                        i13 = myGlobalData.vPozicProtivnik24(L5, 1)
                                                                        L15 = myGlobalData.vPozicProtivnik24(L5, 4)
                                                                        L16 = myGlobalData.vPozicProtivnik24(L5, 5)
                                                                        L17 = myGlobalData.vPozicProtivnik24(L5, 2)
                                                                        L18 = myGlobalData.vPozicProtivnik24(L5, 3)
                                                                        L19 = myGlobalData.vPozicProtivnik24(L5, 0)
                                                                        ' Columns 2 and 3 must both differ from L14, and
                                                                        ' columns 1, 4 and 5 must all fail
                                                                        ' fAdvantage_prize_4Z. Example: L14 = 6 rejects a
                                                                        ' row whose columns 2 and 3 are 6 and 1, but accepts
                                                                        ' 3 and 1.
                                                                        If (L17 <> L14 And L18 <> L14 And myGlobalData.f2.fAdvantage_prize_4Z(i13) = False And myGlobalData.f2.fAdvantage_prize_4Z(L15) = False And myGlobalData.f2.fAdvantage_prize_4Z(L16) = False) Then

                                                                            '   0.0.18.14Z+14.11B+11B.13Z-15Z-24Z

                                                                            i23 = 0
                                                                            ' i9 is the member of (L11, i12) that does not head
                                                                            ' the vPozicProtivnik24 row, and it too must fail
                                                                            ' fAdvantage_prize_4Z. Example: L11 = 4, i12 = 6
                                                                            ' with a row headed by 6 give i9 = 4.
                                                                            If i23 = 0 Then
                                                                                If i1 = L11 Then
                                                                                    i9 = i12
                                                                                    i23 = 1
                                                                                End If
                                                                            End If
                                                                            If i23 = 0 Then
                                                                                If i1 = i12 Then
                                                                                    i9 = L11
                                                                                    i23 = 1
                                                                                End If
                                                                            End If

                                                                            If i23 = 1 Then
                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(i9) = False Then
                                                                                    ' Second pass over vPozicProtivnik15, for rows
                                                                                    ' headed by i7 or i8: the two members of the
                                                                                    ' vPozicProtivnik13 row that the first
                                                                                    ' vPozicProtivnik15 row did not use.
                                                                                    For L6 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                        i1 = myGlobalData.vPozicProtivnik15(L6, 0)
                                                                                        If i1 = i7 Or i1 = i8 Then
                                                                                            ' From this row, columns 1 and 2 (L20, i15) key the
                                                                                            ' vPozicProtivnik12 step, columns 6 and 7 (L23, L24)
                                                                                            ' are compared with L12 and L13, and column 3 (L25)
                                                                                            ' is compared with L14.
                                                                                            i14 = myGlobalData.vPozicProtivnik15(L6, 0)
                                                                                            L20 = myGlobalData.vPozicProtivnik15(L6, 1)
                                                                                            i15 = myGlobalData.vPozicProtivnik15(L6, 2)
                                                                                            L23 = myGlobalData.vPozicProtivnik15(L6, 6)
                                                                                            L24 = myGlobalData.vPozicProtivnik15(L6, 7)
                                                                                            L25 = myGlobalData.vPozicProtivnik15(L6, 3)
                                                                                            ' A row with the same columns 6 and 7 as the first
                                                                                            ' vPozicProtivnik15 row, in either order, hits the
                                                                                            ' empty Then and is skipped. Otherwise its column 3
                                                                                            ' must equal L14, which also keeps it apart from L17
                                                                                            ' and L18, since those were already required to
                                                                                            ' differ from L14. Its columns 6 and 7 must also
                                                                                            ' fail fAdvantage_prize_4Z.
                                                                                            If (L23 = L12 And L24 = L13) Or (L23 = L13 And L24 = L12) Then
                                                                                            ElseIf (L25 = L14 And L25 <> L17 And L25 <> L18 And myGlobalData.f2.fAdvantage_prize_4Z(L23) = False And myGlobalData.f2.fAdvantage_prize_4Z(L24) = False) Then

                                                                                                '   0.0.18.14Z+14.11B+11B.13Z-15Z-24Z-15Z

                                                                                                i24 = 0
                                                                                                ' i10 becomes the last member of the
                                                                                                ' vPozicProtivnik13 row, the one of i7 and i8 that
                                                                                                ' does not head this row, and it must fail
                                                                                                ' fAdvantage_prize_4Z. Example: i7 = 7, i8 = 9 and a
                                                                                                ' row headed by 7 give i10 = 9.
                                                                                                If i24 = 0 Then
                                                                                                    If i1 = i7 Then
                                                                                                        i10 = i8
                                                                                                        i24 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i24 = 0 Then
                                                                                                    If i1 = i8 Then
                                                                                                        i10 = i7
                                                                                                        i24 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i24 = 1 Then
                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(i10) = False Then
                                                                                                        ' vPozicProtivnik12 rows headed by either value of
                                                                                                        ' the second vPozicProtivnik15 row's pair (L20, i15)
                                                                                                        ' are tried. Columns 1, 2 and 3 (L26, i17, L27) form
                                                                                                        ' the triple searched next, and columns 4 and 5 must
                                                                                                        ' fail fAdvantage_prize_4Z.
                                                                                                        For L7 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                                                            i1 = myGlobalData.vPozicProtivnik12(L7, 0)
                                                                                                            If i1 = L20 Or i1 = i15 Then
                                                                                                                i16 = myGlobalData.vPozicProtivnik12(L7, 0)
                                                                                                                L26 = myGlobalData.vPozicProtivnik12(L7, 1)
                                                                                                                i17 = myGlobalData.vPozicProtivnik12(L7, 2)
                                                                                                                L27 = myGlobalData.vPozicProtivnik12(L7, 3)
                                                                                                                L28 = myGlobalData.vPozicProtivnik12(L7, 4)
                                                                                                                L29 = myGlobalData.vPozicProtivnik12(L7, 5)
                                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(L28) = False And myGlobalData.f2.fAdvantage_prize_4Z(L29) = False Then

                                                                                                                    '   0.0.18.14Z+14.11B+11B.13Z-15Z-24Z-15Z-12Z

                                                                                                                    i3 = 0
                                                                                                                    ' i3 was left at 1 by the earlier cascade, so it is
                                                                                                                    ' reset just above to serve as this step's flag. i18
                                                                                                                    ' becomes the member of (L20, i15) that does not
                                                                                                                    ' head the vPozicProtivnik12 row, and it must fail
                                                                                                                    ' fAdvantage_prize_4Z. Example: L20 = 2, i15 = 8
                                                                                                                    ' with a row headed by 2 give i18 = 8.
                                                                                                                    If i3 = 0 Then
                                                                                                                        If i1 = L20 Then
                                                                                                                            i18 = i15
                                                                                                                            i3 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If i3 = 0 Then
                                                                                                                        If i1 = i15 Then
                                                                                                                            i18 = L20
                                                                                                                            i3 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    If i3 = 1 Then
                                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(i18) = False Then
                                                                                                                            ' Final vPozicProtivnik20 pass: a row qualifies when
                                                                                                                            ' it is headed by any value of the triple (L26, i17,
                                                                                                                            ' L27), and its column 1 (L30) must fail
                                                                                                                            ' fAdvantage_prize_4Z.
                                                                                                                            For L8 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                                                i1 = myGlobalData.vPozicProtivnik20(L8, 0)
                                                                                                                                If i1 = L26 Or i1 = i17 Or i1 = L27 Then
                                                                                                                                    i19 = myGlobalData.vPozicProtivnik20(L8, 0)
                                                                                                                                    L30 = myGlobalData.vPozicProtivnik20(L8, 1)
                                                                                                                                    i20 = myGlobalData.vPozicProtivnik20(L8, 3)
                                                                                                                                    L31 = myGlobalData.vPozicProtivnik20(L8, 4)
                                                                                                                                    L32 = myGlobalData.vPozicProtivnik20(L8, 5)
                                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(L30) = False Then

                                                                                                                                        '   0.0.18.14Z+14.11B+11B.13Z-15Z-24Z-15Z-12Z-20Z

                                                                                                                                        i25 = 0
                                                                                                                                        ' i22 and L33 take the two triple values that do not
                                                                                                                                        ' head this row, in triple order. Example: L26 = 3,
                                                                                                                                        ' i17 = 5, L27 = 9 with a row headed by 5 give i22 =
                                                                                                                                        ' 3 and L33 = 9.
                                                                                                                                        If i25 = 0 Then
                                                                                                                                            If i1 = L26 Then
                                                                                                                                                i22 = i17
                                                                                                                                                L33 = L27
                                                                                                                                                i25 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If i25 = 0 Then
                                                                                                                                            If i1 = i17 Then
                                                                                                                                                i22 = L26
                                                                                                                                                L33 = L27
                                                                                                                                                i25 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If i25 = 0 Then
                                                                                                                                            If i1 = L27 Then
                                                                                                                                                i22 = L26
                                                                                                                                                L33 = i17
                                                                                                                                                i25 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        If i25 = 1 Then
                                                                                                                                            If 1 = 1 Then
                                                                                                                                                ' The original candidate must be one of those two
                                                                                                                                                ' values, and i27 takes the other; if L1 is neither,
                                                                                                                                                ' i26 stays 0 and the row is passed over. Continuing
                                                                                                                                                ' the example, L1 = 9 gives i27 = 3. The enclosing
                                                                                                                                                ' If 1 = 1 is always true.
                                                                                                                                                i26 = 0
                                                                                                                                                If i26 = 0 Then
                                                                                                                                                    If L1 = i22 Then
                                                                                                                                                        i27 = L33
                                                                                                                                                        i26 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                If i26 = 0 Then
                                                                                                                                                    If L1 = L33 Then
                                                                                                                                                        i27 = i22
                                                                                                                                                        i26 = 1
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                                If i26 = 1 Then
                                                                                                                                                    ' The remaining value must fail fAdvantage_prize_4Z,
                                                                                                                                                    ' and fCourseIsResolved_2(L1, 2) must return True.
                                                                                                                                                    ' If the latter fails, the loops keep going and may
                                                                                                                                                    ' call it again for the same L1.
                                                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(i27) = False Then
                                                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(L1, 2) Then
                                                                                                                                                            ' Success writes L1 to vPozicIgrok, sets vFlag3 to 1
                                                                                                                                                            ' and leaves every loop through Exit Sub, so the
                                                                                                                                                            ' first qualifying combination in table order
                                                                                                                                                            ' decides the result.
                                                                                                                                                            myGlobalData.vPozicIgrok = L1
                                                                                                                                                            vFlag3 = 1
                                                                                                                                                            Exit Sub
                                                                                                                                                        End If
                                                                                                                                                    End If
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            Next L8
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                End If
                                                                                                            End If
                                                                                                        Next L7
                                                                                                    End If
                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                    Next L6
                                                                                End If
                                                                            End If

                                                                        End If
                                                                    End If
                                                                Next L5
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next L4
                                        End If
                                    End If

                                End If
                            End If
                        Next L3
                    End If
                Next L2
            End If
        Next L
    End Sub

End Class
