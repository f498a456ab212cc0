' Searches the integer tables held in myGlobalData for a start position that satisfies a fixed
' pattern of links between rows, and on the first match stores it in myGlobalData.vPozicIgrok and
' sets vFlag3 to 1. Each of the two private methods starts from rows of vPozicProtivnik20 whose
' pair passes fPosRoundPos and whose second value fails fAdvantage_prize_4Z, then walks nested
' loops over other vPozicProtivnik tables, joining rows on equal values and dropping any chain
' where a related value passes fAdvantage_prize_4Z. Flag-guarded If chains pick, from a row, the
' values other than the one just matched, and those leftovers become the keys for the next table.
' Both methods only read myGlobalData until they succeed, then write and exit at once, so the
' tables and their counts must be filled before either is called. Neither method resets vFlag3 or
' vPozicIgrok, so both keep their earlier values when no chain qualifies.
Partial Public Class myPriv1

    ''' <summary>
    ''' Tries each vPozicProtivnik20 row as a start value vA1 and follows a chain through tables 30,
    ''' 13, 27, 15 (twice) and 20 again. The first chain that passes every test, and for which
    ''' fCourseIsResolved_2(vA1, 2) returns True, ends the method with vA1 stored. When a table's
    ''' count is zero, the loop over it does not run and nothing below it is reached, so nothing is
    ''' stored.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_13Z_Plus_11B_12_22_Plus_13Z_12_Plus_22_24Z()
        ' vA1 is reloaded from column 0 of the current outer row and is never reassigned inside
        ' the nested loops, so the value stored on success is always the start of the chain being
        ' tested.
        Dim vA1 As Integer
        Dim vB1 As Integer
        ' vB3, vG1 and vG2 are read only after the flag chain that assigns them reports a match,
        ' so values left from earlier iterations never reach a test.
        Dim vB3 As Integer
        Dim vG1 As Integer
        Dim vG2 As Integer

        ' The count field, not the table's size, bounds the scan, so rows at or past
        ' vNumPozicProtivnik20 are ignored.
        For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' Columns 0 and 1 form the pair given to fPosRoundPos; vA1 is the value linked into
            ' later tables, while vA2 is used again only to keep the second table-20 row from
            ' being this same pair.
            vA1 = myGlobalData.vPozicProtivnik20(i, 0)
            Dim vA2 As Integer = myGlobalData.vPozicProtivnik20(i, 1)
            Dim vB4 As Integer = myGlobalData.vPozicProtivnik20(i, 3)
            Dim vC3 As Integer = myGlobalData.vPozicProtivnik20(i, 4)
            Dim vA3 As Integer = myGlobalData.vPozicProtivnik20(i, 5)
            ' VB's And does not short-circuit, so fAdvantage_prize_4Z(vA2) runs even when
            ' fPosRoundPos returns False; the same holds for every And condition in this file.
            If myGlobalData.f2.fPosRoundPos(vA1, vA2) = True And _
                myGlobalData.f2.fAdvantage_prize_4Z(vA2) = False Then

                ' Table 30 serves only as a membership test on column 0. If several rows hold vA1,
                ' the whole inner search is repeated for each one, and it gives the same result
                ' each time because nothing below depends on ii.
                For ii As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    vB1 = myGlobalData.vPozicProtivnik30(ii, 0)
                    ' The comparison is made before the table-13 loop reuses vB1 for another
                    ' value, and the next ii iteration reloads vB1 from column 0, so that reuse
                    ' does not disturb this test.
                    If vB1 = vA1 Then

                        ' Looks for table-13 rows that contain vA1 in any of columns 0, 3, 4 or 5.
                        For iii As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1

                            Dim vC1 As Integer = myGlobalData.vPozicProtivnik13(iii, 0)
                            Dim vC4 As Integer = myGlobalData.vPozicProtivnik13(iii, 3)
                            Dim vC5 As Integer = myGlobalData.vPozicProtivnik13(iii, 4)
                            Dim vC6 As Integer = myGlobalData.vPozicProtivnik13(iii, 5)

                            ' A Case arm with listed values matches when vA1 equals any one of
                            ' them, so only rows where none of the four columns equals vA1 reach
                            ' Continue For; the empty arms exist just to filter.
                            Select Case vA1
                                Case vC1, vC4
                                Case vC5
                                Case vC6
                                Case Else
                                    Continue For
                            End Select

                            ' The same columns are read again under new names. vC9, vC10 and vC13
                            ' are later overwritten with derived values, so after the i1 chain
                            ' they no longer hold columns 3, 4 and 9.
                            Dim vC7 As Integer = myGlobalData.vPozicProtivnik13(iii, 0)
                            Dim vC8 As Integer
                            Dim vC9 As Integer = myGlobalData.vPozicProtivnik13(iii, 3)
                            Dim vC10 As Integer = myGlobalData.vPozicProtivnik13(iii, 4)
                            Dim vC11 As Integer = myGlobalData.vPozicProtivnik13(iii, 5)
                            Dim vC12 As Integer = myGlobalData.vPozicProtivnik13(iii, 8)
                            Dim vC13 As Integer = myGlobalData.vPozicProtivnik13(iii, 9)

                            ' Columns 8 and 9 of the table-13 row must both fail
                            ' fAdvantage_prize_4Z before the row is used.
                            If myGlobalData.f2.fAdvantage_prize_4Z(vC12) = False And _
                                myGlobalData.f2.fAdvantage_prize_4Z(vC13) = False Then

                                ' The i1 flag turns the four tests into a first-match chain: the
                                ' first of columns 0, 3, 4 and 5 equal to vA1 decides, and the
                                ' other three values go into vB1, vC7 and vC8 in column order. For
                                ' a row holding 10, 20, 30, 40 in those columns and vA1 = 30, the
                                ' third test fires and gives vB1 = 10, vC7 = 20, vC8 = 40. Because
                                ' the Select Case above already required a match, one test always
                                ' fires here.
                                Dim i1 As Integer = 0
                                If i1 = 0 Then
                                    If vA1 = vC1 Then
                                        vB1 = vC4
                                        vC7 = vC5
                                        vC8 = vC6
                                        i1 = 1
                                    End If
                                End If
                                If i1 = 0 Then
                                    If vA1 = vC4 Then
                                        vB1 = vC1
                                        vC7 = vC5
                                        vC8 = vC6
                                        i1 = 1
                                    End If
                                End If
                                If i1 = 0 Then
                                    If vA1 = vC5 Then
                                        vB1 = vC1
                                        vC7 = vC4
                                        vC8 = vC6
                                        i1 = 1
                                    End If
                                End If
                                If i1 = 0 Then
                                    If vA1 = vC6 Then
                                        vB1 = vC1
                                        vC7 = vC4
                                        vC8 = vC5
                                        i1 = 1
                                    End If
                                End If

                                ' At this point vB1, vC7 and vC8 hold the three values of the
                                ' table-13 row other than the one that matched vA1, and a table-27
                                ' row must start with one of them.
                                If i1 = 1 Then

                                    If True Then
                                        ' Scans table 27 for rows whose column 0 equals vB1, vC7
                                        ' or vC8.
                                        For iiii As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                            Dim vD1 As Integer = myGlobalData.vPozicProtivnik27(iiii, 0)
                                            Select Case vD1
                                                Case vB1, vC7
                                                Case vC8
                                                Case Else
                                                    Continue For
                                            End Select

                                            ' Columns 3 and 4 (vD5, vD6) are values that column 3
                                            ' of both later table-15 rows must avoid; columns 1
                                            ' and 2 (vD3, vD4) are matched against the first
                                            ' table-15 row's pair near the end.
                                            Dim vD2 As Integer = myGlobalData.vPozicProtivnik27(iiii, 0)
                                            Dim vD3 As Integer = myGlobalData.vPozicProtivnik27(iiii, 1)
                                            Dim vD4 As Integer = myGlobalData.vPozicProtivnik27(iiii, 2)
                                            Dim vD5 As Integer = myGlobalData.vPozicProtivnik27(iiii, 3)
                                            Dim vD6 As Integer = myGlobalData.vPozicProtivnik27(iiii, 4)

                                            If True Then

                                                ' The same first-match pattern over three values:
                                                ' whichever of vB1, vC7 and vC8 equals vD1 is
                                                ' dropped, and the other two go into vC9 and vC10,
                                                ' replacing the column-3 and column-4 values read
                                                ' earlier. With vB1 = 10, vC7 = 20, vC8 = 40 and vD1
                                                ' = 20, the second test fires and gives vC9 = 10,
                                                ' vC10 = 40.
                                                Dim i2 As Integer = 0
                                                If i2 = 0 Then
                                                    If vD1 = vB1 Then
                                                        vC9 = vC7
                                                        vC10 = vC8
                                                        i2 = 1
                                                    End If
                                                End If
                                                If i2 = 0 Then
                                                    If vD1 = vC7 Then
                                                        vC9 = vB1
                                                        vC10 = vC8
                                                        i2 = 1
                                                    End If
                                                End If
                                                If i2 = 0 Then
                                                    If vD1 = vC8 Then
                                                        vC9 = vB1
                                                        vC10 = vC7
                                                        i2 = 1
                                                    End If
                                                End If

                                                ' The Select Case on vD1 guarantees a match, so vC9
                                                ' and vC10 are always freshly assigned for this
                                                ' table-27 row before the table-15 scan uses them.
                                                If i2 = 1 Then

                                                    If True Then
                                                        ' Table-15 rows qualify when column 0 equals vC9 or
                                                        ' vC10. vC1 is reused as a scratch value here,
                                                        ' because its table-13 value was needed only by the
                                                        ' i1 chain, which has already run for this row.
                                                        For iiiii As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                            vC1 = myGlobalData.vPozicProtivnik15(iiiii, 0)
                                                            Select Case vC1
                                                                Case vC9, vC10
                                                                Case Else
                                                                    Continue For
                                                            End Select

                                                            Dim vE1 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 0)
                                                            Dim vE2 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 1)
                                                            Dim vE3 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 2)
                                                            ' Columns 6 and 7 (vE4, vE5) are tested with
                                                            ' fAdvantage_prize_4Z, column 3 (vE6) must differ
                                                            ' from vD5 and vD6, and columns 1 and 2 (vE2, vE3)
                                                            ' form the pair compared with vD3 and vD4 at the
                                                            ' end.
                                                            Dim vE4 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 6)
                                                            Dim vE5 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 7)
                                                            Dim vE6 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 3)

                                                            ' A row is rejected when its column 3 repeats column
                                                            ' 3 or column 4 of the current table-27 row, or when
                                                            ' either of its columns 6 and 7 passes
                                                            ' fAdvantage_prize_4Z.
                                                            If vE6 <> vD5 And vE6 <> vD6 And _
                                                                myGlobalData.f2.fAdvantage_prize_4Z(vE4) = False And _
                                                                myGlobalData.f2.fAdvantage_prize_4Z(vE5) = False Then

                                                                ' Stores in vC13 whichever of vC9 and vC10 this
                                                                ' table-15 row did not match, reusing the variable
                                                                ' that held column 9. With vC9 = 10, vC10 = 40 and
                                                                ' vC1 = 40, vC13 becomes 10.
                                                                Dim i3 As Integer = 0
                                                                If i3 = 0 Then
                                                                    If vC1 = vC9 Then
                                                                        vC13 = vC10
                                                                        i3 = 1
                                                                    End If
                                                                End If
                                                                If i3 = 0 Then
                                                                    If vC1 = vC10 Then
                                                                        vC13 = vC9
                                                                        i3 = 1
                                                                    End If
                                                                End If

                                                                If i3 = 1 Then

                                                                    ' The leftover value must also fail
                                                                    ' fAdvantage_prize_4Z before a second table-15 row
                                                                    ' is sought.
                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vC13) = False Then
                                                                        ' The second scan of table 15 looks for rows with
                                                                        ' the same column 0 as the row found above (vE1).
                                                                        ' That row can never pass the test below, because
                                                                        ' its column 3 equals vE6 and vF6 <> vE6 is
                                                                        ' required, so only a different row with the same
                                                                        ' key continues.
                                                                        For iiiiii As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                            vC1 = myGlobalData.vPozicProtivnik15(iiiiii, 0)
                                                                            If vC1 = vE1 Then

                                                                                Dim vF1 As Integer = myGlobalData.vPozicProtivnik15(iiiiii, 0)
                                                                                Dim vF2 As Integer = myGlobalData.vPozicProtivnik15(iiiiii, 1)
                                                                                Dim vF3 As Integer = myGlobalData.vPozicProtivnik15(iiiiii, 2)
                                                                                Dim vF4 As Integer = myGlobalData.vPozicProtivnik15(iiiiii, 6)
                                                                                Dim vF5 As Integer = myGlobalData.vPozicProtivnik15(iiiiii, 7)
                                                                                Dim vF6 As Integer = myGlobalData.vPozicProtivnik15(iiiiii, 3)

                                                                                ' Column 3 must differ from both table-27 values and
                                                                                ' from the first table-15 row's column 3, and
                                                                                ' columns 6 and 7 must fail fAdvantage_prize_4Z.
                                                                                If vF6 <> vD5 And vF6 <> vD6 And vF6 <> vE6 And _
                                                                                    myGlobalData.f2.fAdvantage_prize_4Z(vF4) = False And _
                                                                                    myGlobalData.f2.fAdvantage_prize_4Z(vF5) = False Then

                                                                                    ' Looks back into table 20 for a second start row
                                                                                    ' whose column 0 equals column 1 or column 2 of the
                                                                                    ' second table-15 row.
                                                                                    For iiiiiii As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                        vC1 = myGlobalData.vPozicProtivnik20(iiiiiii, 0)
                                                                                        Select Case vC1
                                                                                            Case vF2, vF3
                                                                                            Case Else
                                                                                                Continue For
                                                                                        End Select

                                                                                        ' Columns 3, 4 and 5 of this second table-20 row are
                                                                                        ' read but not tested; only its columns 0 and 1
                                                                                        ' decide whether it qualifies.
                                                                                        Dim vH1 As Integer = myGlobalData.vPozicProtivnik20(iiiiiii, 0)
                                                                                        Dim vH2 As Integer = myGlobalData.vPozicProtivnik20(iiiiiii, 1)
                                                                                        Dim vH4 As Integer = myGlobalData.vPozicProtivnik20(iiiiiii, 3)
                                                                                        Dim vH5 As Integer = myGlobalData.vPozicProtivnik20(iiiiiii, 4)
                                                                                        Dim vH6 As Integer = myGlobalData.vPozicProtivnik20(iiiiiii, 5)

                                                                                        ' The pair that started the search is skipped in
                                                                                        ' either order, so the second table-20 row cannot be
                                                                                        ' the outer row or its reversal.
                                                                                        If (vH1 = vA1 And vH2 = vA2) Or (vH1 = vA2 And vH2 = vA1) Then Continue For
                                                                                        ' The second row must pass the same pair test as the
                                                                                        ' outer row: fPosRoundPos returns True and its
                                                                                        ' column 1 fails fAdvantage_prize_4Z.
                                                                                        If myGlobalData.f2.fPosRoundPos(vH1, vH2) = True And _
                                                                                            myGlobalData.f2.fAdvantage_prize_4Z(vH2) = False Then

                                                                                            ' vB3 becomes whichever of vF2 and vF3 this table-20
                                                                                            ' row did not match; with vF2 = 7, vF3 = 8 and vC1 =
                                                                                            ' 8, vB3 = 7. If vF2 equals vF3, the first test wins
                                                                                            ' and vB3 holds that same value.
                                                                                            Dim i4 As Integer = 0
                                                                                            If i4 = 0 Then
                                                                                                If vC1 = vF2 Then
                                                                                                    vB3 = vF3
                                                                                                    i4 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If i4 = 0 Then
                                                                                                If vC1 = vF3 Then
                                                                                                    vB3 = vF2
                                                                                                    i4 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If i4 = 1 Then
                                                                                                ' The leftover value of the second table-15 row must
                                                                                                ' fail fAdvantage_prize_4Z before the final pair
                                                                                                ' match.
                                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vB3) = False Then

                                                                                                    ' Looks for a value shared by the first table-15
                                                                                                    ' pair (vE2, vE3) and the table-27 pair (vD3, vD4),
                                                                                                    ' checking vE2 before vE3 and vD3 before vD4. vG1
                                                                                                    ' receives the unshared table-27 value and vG2 the
                                                                                                    ' unshared table-15 value. With vD3 = 5, vD4 = 6,
                                                                                                    ' vE2 = 7 and vE3 = 6, only the fourth test fires,
                                                                                                    ' giving vG1 = 5 and vG2 = 7. With no shared value,
                                                                                                    ' i9 stays 0 and the chain is dropped.
                                                                                                    Dim i9 As Integer = 0
                                                                                                    If i9 = 0 Then
                                                                                                        If vE2 = vD3 Then
                                                                                                            vG1 = vD4
                                                                                                            vG2 = vE3
                                                                                                            i9 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If i9 = 0 Then
                                                                                                        If vE2 = vD4 Then
                                                                                                            vG1 = vD3
                                                                                                            vG2 = vE3
                                                                                                            i9 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If i9 = 0 Then
                                                                                                        If vE3 = vD3 Then
                                                                                                            vG1 = vD4
                                                                                                            vG2 = vE2
                                                                                                            i9 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If i9 = 0 Then
                                                                                                        If vE3 = vD4 Then
                                                                                                            vG1 = vD3
                                                                                                            vG2 = vE2
                                                                                                            i9 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    If i9 = 1 Then
                                                                                                        ' Both leftover values must fail
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(vG1) = False And _
                                                                                                            myGlobalData.f2.fAdvantage_prize_4Z(vG2) = False Then
                                                                                                            ' fCourseIsResolved_2 is called only after every
                                                                                                            ' table link holds. It is called again for each
                                                                                                            ' later chain that reaches this point with the same
                                                                                                            ' vA1, for as long as it keeps returning False.
                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(vA1, 2) = True Then
                                                                                                                ' On success vA1 is stored, vFlag3 is set to 1 and
                                                                                                                ' Exit Sub leaves all the loops at once, so the
                                                                                                                ' first qualifying chain in table order wins and
                                                                                                                ' later ones are never examined.
                                                                                                                myGlobalData.vPozicIgrok = vA1
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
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

                                                            End If

                                                        Next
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

        Next

    End Sub

    ''' <summary>
    ''' Runs the same kind of search as the method above along a different chain. A table-20 start
    ''' value must appear in column 4 or 5 of a table-24 row, that row's column 1 keys rows in
    ''' tables 12 and 15, and a table-27 row and a second table-15 row follow. On success the start
    ''' value vA3 goes into vPozicIgrok and vFlag3 is set to 1; otherwise neither is touched.
    ''' </summary>
    Private Sub fProtection_14Z_14_13_Plus_13_11_12_Plus_12_13Z_22_Plus_11_22_Plus_11_22()
        ' vB3, vH3, vI3, vJ3, vL3, vN1 and vN2 are read only after the flag chain that assigns
        ' them reports a match, so stale values from earlier iterations never reach a test.
        Dim vB1 As Integer
        Dim vB3 As Integer
        Dim vH3 As Integer
        Dim vI3 As Integer
        Dim vJ3 As Integer
        Dim vL3 As Integer
        Dim vN1 As Integer
        Dim vN2 As Integer
        For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ' Here column 0 goes into vA3 and column 1 into vA1, the reverse of the naming in the
            ' method above; vA3 is the value linked into later tables and stored on success.
            Dim vA3 As Integer = myGlobalData.vPozicProtivnik20(i, 0)
            Dim vA1 As Integer = myGlobalData.vPozicProtivnik20(i, 1)
            Dim vB4 As Integer = myGlobalData.vPozicProtivnik20(i, 3)
            Dim vC3 As Integer = myGlobalData.vPozicProtivnik20(i, 4)
            Dim vA2 As Integer = myGlobalData.vPozicProtivnik20(i, 5)
            ' The pair test is applied to columns 0 and 1, and column 1 must fail
            ' fAdvantage_prize_4Z.
            If myGlobalData.f2.fPosRoundPos(vA3, vA1) = True And _
                myGlobalData.f2.fAdvantage_prize_4Z(vA1) = False Then

                ' Table 30 is again only a membership test on column 0, and duplicate rows holding
                ' vA3 repeat the whole inner search.
                For ii As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    vB1 = myGlobalData.vPozicProtivnik30(ii, 0)

                    If vB1 = vA3 Then
                        ' Table-24 rows are kept when vA3 appears in column 4 or column 5.
                        For iii As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1

                            Dim vD1 As Integer = myGlobalData.vPozicProtivnik24(iii, 4)
                            Dim vD2 As Integer = myGlobalData.vPozicProtivnik24(iii, 5)
                            Select Case vA3
                                Case vD1
                                Case vD2
                                Case Else
                                    Continue For
                            End Select

                            ' Column 1 (vD3) is the key for tables 12 and 15 below, columns 2 and
                            ' 3 (vD7, vD8) are values that later rows must avoid, and column 0
                            ' (vD9) must fail fAdvantage_prize_4Z.
                            Dim vD3 As Integer = myGlobalData.vPozicProtivnik24(iii, 1)
                            Dim vD4 As Integer = myGlobalData.vPozicProtivnik24(iii, 4)
                            Dim vD5 As Integer = myGlobalData.vPozicProtivnik24(iii, 5)
                            Dim vD7 As Integer = myGlobalData.vPozicProtivnik24(iii, 2)
                            Dim vD8 As Integer = myGlobalData.vPozicProtivnik24(iii, 3)
                            Dim vD9 As Integer = myGlobalData.vPozicProtivnik24(iii, 0)

                            If myGlobalData.f2.fAdvantage_prize_4Z(vD9) = False Then

                                ' vB3 takes whichever of columns 4 and 5 is not vA3, testing
                                ' column 4 first; with 3 and 9 in those columns and vA3 = 9, vB3 =
                                ' 3. The Select Case above ensures that one test fires.
                                Dim i1 As Integer = 0
                                If i1 = 0 Then
                                    If vA3 = vD1 Then
                                        vB3 = vD2
                                        i1 = 1
                                    End If
                                End If
                                If i1 = 0 Then
                                    If vA3 = vD2 Then
                                        vB3 = vD1
                                        i1 = 1
                                    End If
                                End If

                                If i1 = 1 Then

                                    If myGlobalData.f2.fAdvantage_prize_4Z(vB3) = False Then

                                        ' Finds table-12 rows keyed by vD3. vD1 is reused as a
                                        ' scratch variable, because its table-24 value was
                                        ' consumed by the chain above.
                                        For iiii As Integer = 0 To myGlobalData.vNumPozicProtivnik12 - 1

                                            vD1 = myGlobalData.vPozicProtivnik12(iiii, 0)
                                            If vD1 = vD3 Then

                                                Dim vH1 As Integer = myGlobalData.vPozicProtivnik12(iiii, 0)
                                                ' Columns 1, 2 and 3 (vH2, vH4, vH5) are the three
                                                ' values later matched against the second table-15
                                                ' row, and columns 4 and 5 must fail
                                                ' fAdvantage_prize_4Z.
                                                Dim vH2 As Integer = myGlobalData.vPozicProtivnik12(iiii, 1)
                                                Dim vH4 As Integer = myGlobalData.vPozicProtivnik12(iiii, 2)
                                                Dim vH5 As Integer = myGlobalData.vPozicProtivnik12(iiii, 3)
                                                Dim vH6 As Integer = myGlobalData.vPozicProtivnik12(iiii, 4)
                                                Dim vH7 As Integer = myGlobalData.vPozicProtivnik12(iiii, 5)

                                                If myGlobalData.f2.fAdvantage_prize_4Z(vH6) = False And myGlobalData.f2.fAdvantage_prize_4Z(vH7) = False Then

                                                    ' For each qualifying table-12 row, table 15 is
                                                    ' scanned for rows with the same key vD3, so every
                                                    ' table-12 and table-15 pair sharing that key is
                                                    ' tried.
                                                    For iiiii As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                        vD1 = myGlobalData.vPozicProtivnik15(iiiii, 0)
                                                        If vD1 = vD3 Then

                                                            Dim vE1 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 0)
                                                            Dim vE2 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 1)
                                                            Dim vE4 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 2)
                                                            Dim vE6 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 6)
                                                            Dim vE7 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 7)
                                                            Dim vE8 As Integer = myGlobalData.vPozicProtivnik15(iiiii, 3)

                                                            ' Column 3 of the table-15 row (vE8) must differ
                                                            ' from columns 2 and 3 of the table-24 row, and its
                                                            ' columns 6 and 7 must fail fAdvantage_prize_4Z.
                                                            If vE8 <> vD7 And vE8 <> vD8 And myGlobalData.f2.fAdvantage_prize_4Z(vE6) = False And _
                                                                myGlobalData.f2.fAdvantage_prize_4Z(vE7) = False Then

                                                                ' Table-27 rows qualify when column 0 equals column
                                                                ' 1 or column 2 of the table-15 row.
                                                                For iiiiii As Integer = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                    vD1 = myGlobalData.vPozicProtivnik27(iiiiii, 0)
                                                                    Select Case vD1
                                                                        Case vE2, vE4
                                                                        Case Else
                                                                            Continue For
                                                                    End Select

                                                                    Dim vI1 As Integer = myGlobalData.vPozicProtivnik27(iiiiii, 0)
                                                                    Dim vI2 As Integer = myGlobalData.vPozicProtivnik27(iiiiii, 1)
                                                                    Dim vI4 As Integer = myGlobalData.vPozicProtivnik27(iiiiii, 2)
                                                                    Dim vI5 As Integer = myGlobalData.vPozicProtivnik27(iiiiii, 3)
                                                                    Dim vI6 As Integer = myGlobalData.vPozicProtivnik27(iiiiii, 4)
                                                                    ' And binds tighter than Or, so the test reads (vI5
                                                                    ' = vD8 And vI6 = vD7) Or (vI5 = vD7 And vI6 = vD8).
                                                                    ' A row whose columns 3 and 4 repeat the table-24
                                                                    ' pair in either order falls into the empty Then
                                                                    ' branch and is skipped.
                                                                    If vI5 = vD8 And vI6 = vD7 Or vI5 = vD7 And vI6 = vD8 Then

                                                                    Else
                                                                        ' Otherwise neither column 3 nor column 4 may equal
                                                                        ' vE8, and columns 1 and 2 must fail
                                                                        ' fAdvantage_prize_4Z.
                                                                        If vI5 <> vE8 And vI6 <> vE8 And myGlobalData.f2.fAdvantage_prize_4Z(vI4) = False And _
                                                                            myGlobalData.f2.fAdvantage_prize_4Z(vI2) = False Then

                                                                            ' vI3 is whichever of vE2 and vE4 this table-27 row
                                                                            ' did not match; with vE2 = 4, vE4 = 6 and vD1 = 6,
                                                                            ' vI3 = 4. It must fail fAdvantage_prize_4Z before
                                                                            ' the next scan.
                                                                            Dim i3 As Integer = 0
                                                                            If i3 = 0 Then
                                                                                If vD1 = vE2 Then
                                                                                    vI3 = vE4
                                                                                    i3 = 1
                                                                                End If
                                                                            End If
                                                                            If i3 = 0 Then
                                                                                If vD1 = vE4 Then
                                                                                    vI3 = vE2
                                                                                    i3 = 1
                                                                                End If
                                                                            End If
                                                                            If i3 = 1 Then

                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vI3) = False Then
                                                                                    ' The second scan of table 15 looks for rows keyed
                                                                                    ' by the table-27 row's column 0 (vI1, equal to vD1
                                                                                    ' here).
                                                                                    For iiiiiii As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                        vD1 = myGlobalData.vPozicProtivnik15(iiiiiii, 0)
                                                                                        If vD1 = vI1 Then

                                                                                            Dim vL1 As Integer = myGlobalData.vPozicProtivnik15(iiiiiii, 0)
                                                                                            Dim vL2 As Integer = myGlobalData.vPozicProtivnik15(iiiiiii, 1)
                                                                                            Dim vL4 As Integer = myGlobalData.vPozicProtivnik15(iiiiiii, 2)
                                                                                            Dim vL6 As Integer = myGlobalData.vPozicProtivnik15(iiiiiii, 6)
                                                                                            Dim vL7 As Integer = myGlobalData.vPozicProtivnik15(iiiiiii, 7)
                                                                                            ' vL5, the row's column 3, must differ from vE8 and
                                                                                            ' from both table-27 values in columns 3 and 4, and
                                                                                            ' columns 6 and 7 must fail fAdvantage_prize_4Z.
                                                                                            Dim vL5 As Integer = myGlobalData.vPozicProtivnik15(iiiiiii, 3)

                                                                                            If vL5 <> vE8 And vL5 <> vI5 And vL5 <> vI6 And _
                                                                                                myGlobalData.f2.fAdvantage_prize_4Z(vL6) = False And _
                                                                                                myGlobalData.f2.fAdvantage_prize_4Z(vL7) = False Then

                                                                                                ' Finds a value shared by the table-15 pair (vL2,
                                                                                                ' vL4) and the table-12 triple (vH2, vH4, vH5),
                                                                                                ' testing vL2 against all three before vL4. vH3 and
                                                                                                ' vJ3 take the two unshared table-12 values in
                                                                                                ' column order, and vL3 takes the unshared table-15
                                                                                                ' value. With vH2 = 1, vH4 = 2, vH5 = 3, vL2 = 9 and
                                                                                                ' vL4 = 2, the fifth test fires: vH3 = 1, vJ3 = 3,
                                                                                                ' vL3 = 9. No shared value leaves i2 at 0 and drops
                                                                                                ' the row.
                                                                                                Dim i2 As Integer = 0
                                                                                                If i2 = 0 Then
                                                                                                    If vL2 = vH2 Then
                                                                                                        vH3 = vH4
                                                                                                        vJ3 = vH5
                                                                                                        vL3 = vL4
                                                                                                        i2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i2 = 0 Then
                                                                                                    If vL2 = vH4 Then
                                                                                                        vH3 = vH2
                                                                                                        vJ3 = vH5
                                                                                                        vL3 = vL4
                                                                                                        i2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i2 = 0 Then
                                                                                                    If vL2 = vH5 Then
                                                                                                        vH3 = vH2
                                                                                                        vJ3 = vH4
                                                                                                        vL3 = vL4
                                                                                                        i2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i2 = 0 Then
                                                                                                    If vL4 = vH2 Then
                                                                                                        vH3 = vH4
                                                                                                        vJ3 = vH5
                                                                                                        vL3 = vL2
                                                                                                        i2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i2 = 0 Then
                                                                                                    If vL4 = vH4 Then
                                                                                                        vH3 = vH2
                                                                                                        vJ3 = vH5
                                                                                                        vL3 = vL2
                                                                                                        i2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If i2 = 0 Then
                                                                                                    If vL4 = vH5 Then
                                                                                                        vH3 = vH2
                                                                                                        vJ3 = vH4
                                                                                                        vL3 = vL2
                                                                                                        i2 = 1
                                                                                                    End If
                                                                                                End If

                                                                                                If i2 = 1 Then
                                                                                                    ' The leftover table-15 value must fail
                                                                                                    ' fAdvantage_prize_4Z.
                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vL3) = False Then

                                                                                                        ' Looks for a value shared by the table-27 pair
                                                                                                        ' (vI2, vI4) and the two leftover table-12 values
                                                                                                        ' (vH3, vJ3). vN1 gets the unshared table-12 value
                                                                                                        ' and vN2 the unshared table-27 value. With vH3 = 1,
                                                                                                        ' vJ3 = 3, vI2 = 3 and vI4 = 8, the second test
                                                                                                        ' fires and gives vN1 = 1, vN2 = 8.
                                                                                                        Dim i9 As Integer = 0
                                                                                                        If i9 = 0 Then
                                                                                                            If vI2 = vH3 Then
                                                                                                                vN1 = vJ3
                                                                                                                vN2 = vI4
                                                                                                                i9 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If i9 = 0 Then
                                                                                                            If vI2 = vJ3 Then
                                                                                                                vN1 = vH3
                                                                                                                vN2 = vI4
                                                                                                                i9 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If i9 = 0 Then
                                                                                                            If vI4 = vH3 Then
                                                                                                                vN1 = vJ3
                                                                                                                vN2 = vI2
                                                                                                                i9 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If i9 = 0 Then
                                                                                                            If vI4 = vJ3 Then
                                                                                                                vN1 = vH3
                                                                                                                vN2 = vI2
                                                                                                                i9 = 1
                                                                                                            End If
                                                                                                        End If

                                                                                                        If i9 = 1 Then
                                                                                                            ' Both leftovers must fail fAdvantage_prize_4Z
                                                                                                            ' before fCourseIsResolved_2 is asked about vA3.
                                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(vN1) = False And _
                                                                                                                myGlobalData.f2.fAdvantage_prize_4Z(vN2) = False Then
                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vA3, 2) = True Then
                                                                                                                    ' The first chain to pass stores vA3, sets vFlag3 to
                                                                                                                    ' 1 and leaves through Exit Sub, so no later chain
                                                                                                                    ' is examined.
                                                                                                                    myGlobalData.vPozicIgrok = vA3
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
                                                                                                                End If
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

                                End If

                            End If

                        Next

                    End If

                Next

            End If

        Next

    End Sub

End Class
