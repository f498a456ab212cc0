' Searches precomputed position tables for the first cell that completes a fixed chain of linked
' rows and reports it through vPozicIgrok and vFlag3. The n = 2 branch walks the vPozicIgrok20,
' vPozicIgrok15 and vPozicIgrok24 tables and screens cells with f2.fAdvantage_loss. The n = 1
' branch walks the matching vPozicProtivnik tables and screens with f2.fAdvantage_prize_4Z. In
' both branches rows are linked through their column 0 key: a 20-row leads to 15-rows with the
' same key, then to 24-rows keyed by that 15-row's column 1 or 2, then to the partner 24-row, then
' to the 15-row keyed by the first 24-row's column 1, and finally to 20-rows keyed by that
' 15-row's column 1 or 2. The tables and their counts are read as already filled, and the method's
' own writes go only to vPozicIgrok and vFlag3.
Imports System.Math
Partial Public Class myPriv1

    ''' <summary>
    ''' n selects the branch: 2 runs the first block, 1 runs the second, and any other value returns
    ''' without writing anything. On success the chosen cell goes into vPozicIgrok, vFlag3 becomes 1
    ''' and Exit Sub leaves at once. If no chain qualifies, both fields keep their previous values,
    ''' so a caller can only read the outcome from vFlag3 if it was not already 1.
    ''' </summary>
    Private Sub fCombo161(ByVal n As Integer)

        ' vValue1 is a found flag reused by every partner lookup (0 means none yet, 1 means
        ' found). vValue2, vValue3 and vValue4 hold the partner keys picked at the three lookup
        ' stages.
        Dim vValue1 As Integer
        Dim vValue2 As Integer
        Dim vValue3 As Integer
        Dim vValue4 As Integer

        ' The trailing letters are this file's own labels. The i-variables hold columns copied
        ' from the current row of each table so that deeper loops can compare against them. i38,
        ' i39 and i40 are reassigned deeper in the nesting, after their values from the outer
        ' level have already been tested.
        Dim i1 As Integer   'a
        Dim i2 As Integer   'b
        Dim i3 As Integer   'x
        Dim i4 As Integer   'c
        Dim i5 As Integer   'd
        Dim i6 As Integer   'A
        Dim i7 As Integer   'B
        Dim i8 As Integer   'C
        Dim i9 As Integer
        Dim i10 As Integer
        Dim i11 As Integer
        Dim i12 As Integer
        Dim i13 As Integer
        Dim i18 As Integer
        Dim i19 As Integer
        Dim i21 As Integer
        Dim i22 As Integer
        Dim i23 As Integer
        Dim i28 As Integer
        Dim i29 As Integer
        Dim i30 As Integer
        Dim i31 As Integer
        Dim i32 As Integer
        Dim i33 As Integer
        Dim i34 As Integer
        Dim i35 As Integer
        Dim i36 As Integer
        Dim i37 As Integer
        Dim i38 As Integer
        Dim i39 As Integer
        Dim i40 As Integer
        Dim i41 As Integer
        Dim i43 As Integer
        Dim i44 As Integer
        Dim i45 As Integer
        Dim i46 As Integer
        Dim i47 As Integer
        Dim i48 As Integer

        ' This branch runs only when the 20, 15 and 24 tables for Igrok are the ones being
        ' searched and Igrok holds "0".
        If n = 2 Then 'начинает игрок

            If Igrok = "0" Then


                ' Every 20-row is tried in table order, and the first complete chain exits the
                ' method, so earlier rows win over later ones. A count of zero skips the whole
                ' search.
                For i1 = 0 To vNumPozicIgrok20 - 1
                    i18 = vPozicIgrok20(i1, 0)
                    i19 = vPozicIgrok20(i1, 1)
                    i21 = vPozicIgrok20(i1, 3)
                    i22 = vPozicIgrok20(i1, 4)
                    i23 = vPozicIgrok20(i1, 5)

                    ' Column 1 of the 20-row is screened before any inner loop runs, so a row
                    ' whose cell fails f2.fAdvantage_loss costs nothing further.
                    If f2.fAdvantage_loss(i19) = False Then 'D

                        ' The whole 15-table is scanned for each 20-row, so every 15-row sharing
                        ' the key is tried in turn, not just the first.
                        For i2 = 0 To vNumPozicIgrok15 - 1

                            i5 = vPozicIgrok15(i2, 0)

                            ' A Select Case with a single Case works as an equality filter: only
                            ' 15-rows whose column 0 equals the 20-row's column 0 (i18) go on.
                            Select Case i5

                                Case i18

                                    ' Columns 1 and 2 (i28, i32) are the two keys that lead into
                                    ' the 24-table. Column 3 (i44) is a value that must not appear
                                    ' in columns 2 or 3 of either 24-row, or in column 3 of the
                                    ' second 15-row.
                                    i6 = vPozicIgrok15(i2, 0) 'e
                                    i28 = vPozicIgrok15(i2, 1) 'D
                                    i32 = vPozicIgrok15(i2, 2) 'f
                                    i38 = vPozicIgrok15(i2, 6) 'E
                                    i40 = vPozicIgrok15(i2, 7) 'F
                                    i44 = vPozicIgrok15(i2, 3) 'd ногой

                                    ' Both column 6 and column 7 cells of this 15-row must pass
                                    ' f2.fAdvantage_loss before the 24-table is searched.
                                    If Not f2.fAdvantage_loss(i38) And Not f2.fAdvantage_loss(i40) Then


                                        ' The scan runs over the full 24-table, so each 24-row
                                        ' keyed by i28 or by i32 becomes a separate starting
                                        ' point.
                                        For i3 = 0 To vNumPozicIgrok24 - 1
                                            i5 = vPozicIgrok24(i3, 0)

                                            Select Case i5

                                                ' Case i28, i32 matches when column 0 equals either
                                                ' key, which makes i5 one of the two and i45 a copy
                                                ' of it.
                                                Case i28, i32

                                                    i7 = vPozicIgrok24(i3, 1) 'x
                                                    i29 = vPozicIgrok24(i3, 4)
                                                    i33 = vPozicIgrok24(i3, 5)
                                                    i34 = vPozicIgrok24(i3, 2) 's
                                                    i35 = vPozicIgrok24(i3, 3) 't
                                                    i45 = vPozicIgrok24(i3, 0)

                                                    ' The 24-row is dropped if either of its columns 2
                                                    ' or 3 equals the excluded value i44. Comparing with
                                                    ' True just passes the Boolean through.
                                                    If (Not i34 = i44 And Not i35 = i44) = True Then

                                                        ' vValue2 becomes the other key of the pair. For
                                                        ' example, with i28 = 7, i32 = 9 and a matched key
                                                        ' of 9, the first test fails and the second sets
                                                        ' vValue2 = 7. When i28 = i32, the first test wins
                                                        ' and vValue2 is that same key.
                                                        vValue1 = 0

                                                        If vValue1 = 0 Then
                                                            If i5 = i28 Then ' x  = D
                                                                vValue2 = i32 ' u
                                                                vValue1 = 1
                                                            End If
                                                        End If

                                                        ' This test only runs if the first did not match, so
                                                        ' exactly one partner is chosen even when the two
                                                        ' keys are equal.
                                                        If vValue1 = 0 Then
                                                            If i5 = i32 Then
                                                                vValue2 = i28
                                                                vValue1 = 1
                                                            End If
                                                        End If

                                                        ' The Case above guarantees that i5 equals i28 or
                                                        ' i32, so this gate is passed whenever execution
                                                        ' reaches it.
                                                        If vValue1 = 1 Then

                                                            If True Then

                                                                ' The second scan runs over the same 24-table for
                                                                ' rows keyed by the partner. If i28 = i32, it can
                                                                ' reach row i3 itself, but the pair test below then
                                                                ' rejects that row because its columns 2 and 3 are
                                                                ' identical.
                                                                For i4 = 0 To vNumPozicIgrok24 - 1

                                                                    i5 = vPozicIgrok24(i4, 0)

                                                                    ' Every 24-row with the partner key is tried, so one
                                                                    ' starting row can pair with several partner rows.
                                                                    If i5 = vValue2 Then

                                                                        i8 = vPozicIgrok24(i4, 1)
                                                                        i30 = vPozicIgrok24(i4, 4)
                                                                        i36 = vPozicIgrok24(i4, 5)
                                                                        i39 = vPozicIgrok24(i4, 2) 's
                                                                        i48 = vPozicIgrok24(i4, 3) 't
                                                                        i46 = vPozicIgrok24(i4, 0)

                                                                        ' The empty Then branch skips a partner whose
                                                                        ' columns 2 and 3 form the same unordered pair as
                                                                        ' the first row's. For example, (3, 5) against (5,
                                                                        ' 3) is skipped, while (3, 5) against (3, 6) goes
                                                                        ' on. And binds tighter than Or here.
                                                                        If i39 = i34 And i48 = i35 Or i39 = i35 And i48 = i34 Then
                                                                        Else

                                                                            ' The partner row must also avoid i44 in columns 2
                                                                            ' and 3. Its cells in columns 1, 4 and 5 must all
                                                                            ' pass f2.fAdvantage_loss. VB And does not
                                                                            ' short-circuit, so all three calls run each time.
                                                                            If Not i39 = i44 And Not i48 = i44 And Not f2.fAdvantage_loss(i8) And Not f2.fAdvantage_loss(i30) And Not f2.fAdvantage_loss(i36) Then

                                                                                ' This scan finds the 15-rows keyed by i7, which is
                                                                                ' column 1 of the first 24-row, not of the partner
                                                                                ' row.
                                                                                For i11 = 0 To vNumPozicIgrok15 - 1

                                                                                    i5 = vPozicIgrok15(i11, 0)

                                                                                    If i5 = i7 Then  'x

                                                                                        i9 = vPozicIgrok15(i11, 0) 'w
                                                                                        i31 = vPozicIgrok15(i11, 1) 'Y
                                                                                        i37 = vPozicIgrok15(i11, 2) 'y
                                                                                        i41 = vPozicIgrok15(i11, 6)
                                                                                        i43 = vPozicIgrok15(i11, 7)
                                                                                        i47 = vPozicIgrok15(i11, 3)

                                                                                        ' Column 3 of this second 15-row must differ from
                                                                                        ' i44 and from both of the first 24-row's columns 2
                                                                                        ' and 3. Its cells in columns 6 and 7 must pass
                                                                                        ' f2.fAdvantage_loss.
                                                                                        If Not i47 = i44 And Not i47 = i34 And Not i47 = i35 And Not f2.fAdvantage_loss(i41) And Not f2.fAdvantage_loss(i43) Then
                                                                                            ' A fresh scan of the 20-table looks for rows keyed
                                                                                            ' by either column 1 or column 2 of the second
                                                                                            ' 15-row.
                                                                                            For i12 = 0 To vNumPozicIgrok20 - 1

                                                                                                i5 = vPozicIgrok20(i12, 0)

                                                                                                Select Case i5

                                                                                                    ' As at the first 24-table stage, matching either
                                                                                                    ' key makes i5 one of i31 or i37, so the partner
                                                                                                    ' pick below always succeeds.
                                                                                                    Case i31, i37

                                                                                                        i10 = vPozicIgrok20(i12, 0) 'W
                                                                                                        i13 = vPozicIgrok20(i12, 1) 'U
                                                                                                        i38 = vPozicIgrok20(i12, 3)
                                                                                                        i39 = vPozicIgrok20(i12, 4)
                                                                                                        i40 = vPozicIgrok20(i12, 5)

                                                                                                        ' Column 1 of this 20-row is screened just as column
                                                                                                        ' 1 of the outer 20-row was.
                                                                                                        If f2.fAdvantage_loss(i13) = False Then


                                                                                                            ' vValue3 is the key of the second 15-row that did
                                                                                                            ' not match this 20-row. For example, with i31 = 20,
                                                                                                            ' i37 = 22 and i5 = 20, vValue3 = 22. If both keys
                                                                                                            ' are equal, the first test wins.
                                                                                                            vValue1 = 0

                                                                                                            If vValue1 = 0 Then
                                                                                                                If i5 = i31 Then ' x  = D
                                                                                                                    vValue3 = i37 ' u
                                                                                                                    vValue1 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If vValue1 = 0 Then
                                                                                                                If i5 = i37 Then
                                                                                                                    vValue3 = i31
                                                                                                                    vValue1 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If vValue1 = 1 Then

                                                                                                                ' The partner key's own cell must pass
                                                                                                                ' f2.fAdvantage_loss as well.
                                                                                                                If f2.fAdvantage_loss(vValue3) = False Then


                                                                                                                    ' vValue1 is reset because this pick can fail. It
                                                                                                                    ' looks for i8 (column 1 of the partner 24-row)
                                                                                                                    ' among columns 4 and 5 of the first 24-row.
                                                                                                                    vValue1 = 0

                                                                                                                    If vValue1 = 0 Then
                                                                                                                        ' With i29 = 12, i33 = 14 and i8 = 14, this test
                                                                                                                        ' fails and the next sets vValue4 = 12. With i29 =
                                                                                                                        ' i33 = i8, this first test wins and vValue4 = i33.
                                                                                                                        If i29 = i8 Then ' x  = D
                                                                                                                            vValue4 = i33 ' u
                                                                                                                            vValue1 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    If vValue1 = 0 Then
                                                                                                                        If i33 = i8 Then
                                                                                                                            vValue4 = i29
                                                                                                                            vValue1 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    ' If i8 equals neither i29 nor i33, vValue1 stays 0
                                                                                                                    ' and this 20-row yields nothing, so the loop moves
                                                                                                                    ' on.
                                                                                                                    If vValue1 = 1 Then


                                                                                                                        ' The cell left over from the first 24-row's columns
                                                                                                                        ' 4 and 5 is the last one screened with
                                                                                                                        ' f2.fAdvantage_loss.
                                                                                                                        If f2.fAdvantage_loss(vValue4) = False Then

                                                                                                                            ' VB And binds tighter than Or, so the marker part
                                                                                                                            ' reads as (Igrok = "+" And the cell is not flagged
                                                                                                                            ' by f2.fCheck_DangerousCagesAtDagger) Or Igrok =
                                                                                                                            ' "0". These operators do not short-circuit, so
                                                                                                                            ' every f2 call in the condition runs. i7 must also
                                                                                                                            ' pass f2.fCourseIsResolved_2 for side n.
                                                                                                                            If f2.fCourseIsResolved_2(i7, n) And _
                                                                                                                                    (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(i7) = True) Or Igrok = "0") Then

                                                                                                                                ' The reported cell is column 1 of the first 24-row,
                                                                                                                                ' which is the same key that selected the second
                                                                                                                                ' 15-row.
                                                                                                                                vPozicIgrok = i7
                                                                                                                                vFlag3 = 1
                                                                                                                                ' Exit Sub leaves all six nested loops at once, so
                                                                                                                                ' no later combination is examined.
                                                                                                                                Exit Sub

                                                                                                                            End If

                                                                                                                        End If

                                                                                                                    End If

                                                                                                                End If

                                                                                                            End If
                                                                                                        End If

                                                                                                End Select
                                                                                            Next i12
                                                                                        End If

                                                                                    End If

                                                                                Next i11
                                                                            End If

                                                                        End If
                                                                    End If
                                                                Next i4
                                                            End If
                                                        End If

                                                    End If

                                            End Select


                                        Next i3
                                    End If

                            End Select


                        Next i2
                    End If

                Next i1

            End If

        End If

        ' This branch mirrors the one above, walking the tables for Protivnik instead of those for
        ' Igrok. It differs only in the screening function and in which cell is reported.
        If n = 1 Then 'начинает противник

            ' The guard tests Protivnik for "0", while the final gate further down still tests
            ' Igrok.
            If Protivnik = "0" Then


                ' Rows are taken in table order here too, and the first qualifying chain ends the
                ' search.
                For i1 = 0 To vNumPozicProtivnik20 - 1
                    i18 = vPozicProtivnik20(i1, 0)
                    i19 = vPozicProtivnik20(i1, 1)
                    i21 = vPozicProtivnik20(i1, 3)
                    i22 = vPozicProtivnik20(i1, 4)
                    i23 = vPozicProtivnik20(i1, 5)

                    ' f2.fAdvantage_prize_4Z takes the place of f2.fAdvantage_loss at every
                    ' screening point in this branch.
                    If f2.fAdvantage_prize_4Z(i19) = False Then 'D

                        For i2 = 0 To vNumPozicProtivnik15 - 1

                            i5 = vPozicProtivnik15(i2, 0)

                            Select Case i5

                                ' As above, only 15-rows whose key equals the 20-row's column 0
                                ' are followed.
                                Case i18

                                    i6 = vPozicProtivnik15(i2, 0) 'e
                                    i28 = vPozicProtivnik15(i2, 1) 'D
                                    i32 = vPozicProtivnik15(i2, 2) 'f
                                    i38 = vPozicProtivnik15(i2, 6) 'E
                                    i40 = vPozicProtivnik15(i2, 7) 'F
                                    i44 = vPozicProtivnik15(i2, 3) 'd ногой

                                    ' Both column 6 and column 7 cells of the 15-row must pass
                                    ' f2.fAdvantage_prize_4Z.
                                    If Not f2.fAdvantage_prize_4Z(i38) And Not f2.fAdvantage_prize_4Z(i40) Then


                                        For i3 = 0 To vNumPozicProtivnik24 - 1
                                            i5 = vPozicProtivnik24(i3, 0)

                                            Select Case i5

                                                ' Either key from the 15-row selects a 24-row, and
                                                ' i45 keeps the matched key for use as the result.
                                                Case i28, i32

                                                    i7 = vPozicProtivnik24(i3, 1) 'x
                                                    i29 = vPozicProtivnik24(i3, 4)
                                                    i33 = vPozicProtivnik24(i3, 5)
                                                    i34 = vPozicProtivnik24(i3, 2) 's
                                                    i35 = vPozicProtivnik24(i3, 3) 't
                                                    i45 = vPozicProtivnik24(i3, 0)

                                                    ' Columns 2 and 3 of the first 24-row must avoid the
                                                    ' excluded value i44.
                                                    If (Not i34 = i44 And Not i35 = i44) = True Then

                                                        ' The partner is the other key of the pair, with the
                                                        ' same tie rule as in the first branch.
                                                        vValue1 = 0

                                                        If vValue1 = 0 Then
                                                            If i5 = i28 Then ' x  = D
                                                                vValue2 = i32 ' u
                                                                vValue1 = 1
                                                            End If
                                                        End If

                                                        If vValue1 = 0 Then
                                                            If i5 = i32 Then
                                                                vValue2 = i28
                                                                vValue1 = 1
                                                            End If
                                                        End If

                                                        If vValue1 = 1 Then

                                                            If True Then

                                                                ' The partner rows come from the same 24-table, so a
                                                                ' self-pairing when i28 = i32 is rejected by the
                                                                ' pair test below.
                                                                For i4 = 0 To vNumPozicProtivnik24 - 1

                                                                    i5 = vPozicProtivnik24(i4, 0)

                                                                    If i5 = vValue2 Then

                                                                        i8 = vPozicProtivnik24(i4, 1)
                                                                        i30 = vPozicProtivnik24(i4, 4)
                                                                        i36 = vPozicProtivnik24(i4, 5)
                                                                        i39 = vPozicProtivnik24(i4, 2) 's
                                                                        i48 = vPozicProtivnik24(i4, 3) 't
                                                                        i46 = vPozicProtivnik24(i4, 0)

                                                                        ' A partner whose columns 2 and 3 are the same
                                                                        ' unordered pair as the first row's is skipped by
                                                                        ' the empty Then branch.
                                                                        If i39 = i34 And i48 = i35 Or i39 = i35 And i48 = i34 Then
                                                                        Else

                                                                            ' The partner row must avoid i44 in columns 2 and 3,
                                                                            ' and its cells in columns 1, 4 and 5 must pass
                                                                            ' f2.fAdvantage_prize_4Z.
                                                                            If Not i39 = i44 And Not i48 = i44 And Not f2.fAdvantage_prize_4Z(i8) And Not f2.fAdvantage_prize_4Z(i30) And Not f2.fAdvantage_prize_4Z(i36) Then

                                                                                For i11 = 0 To vNumPozicProtivnik15 - 1

                                                                                    i5 = vPozicProtivnik15(i11, 0)

                                                                                    ' As before, the second 15-row is keyed by column 1
                                                                                    ' of the first 24-row (i7).
                                                                                    If i5 = i7 Then  'x

                                                                                        i9 = vPozicProtivnik15(i11, 0) 'w
                                                                                        i31 = vPozicProtivnik15(i11, 1) 'Y
                                                                                        i37 = vPozicProtivnik15(i11, 2) 'y
                                                                                        i41 = vPozicProtivnik15(i11, 6)
                                                                                        i43 = vPozicProtivnik15(i11, 7)
                                                                                        i47 = vPozicProtivnik15(i11, 3)

                                                                                        ' Column 3 must differ from i44, i34 and i35, and
                                                                                        ' the column 6 and 7 cells must pass the screen.
                                                                                        If Not i47 = i44 And Not i47 = i34 And Not i47 = i35 And Not f2.fAdvantage_prize_4Z(i41) And Not f2.fAdvantage_prize_4Z(i43) Then
                                                                                            For i12 = 0 To vNumPozicProtivnik20 - 1

                                                                                                i5 = vPozicProtivnik20(i12, 0)

                                                                                                Select Case i5

                                                                                                    ' Any 20-row keyed by column 1 or column 2 of the
                                                                                                    ' second 15-row continues.
                                                                                                    Case i31, i37

                                                                                                        i10 = vPozicProtivnik20(i12, 0) 'W
                                                                                                        i13 = vPozicProtivnik20(i12, 1) 'U
                                                                                                        i38 = vPozicProtivnik20(i12, 3)
                                                                                                        i39 = vPozicProtivnik20(i12, 4)
                                                                                                        i40 = vPozicProtivnik20(i12, 5)

                                                                                                        ' Column 1 of this 20-row must pass
                                                                                                        ' f2.fAdvantage_prize_4Z.
                                                                                                        If f2.fAdvantage_prize_4Z(i13) = False Then


                                                                                                            vValue1 = 0

                                                                                                            If vValue1 = 0 Then
                                                                                                                If i5 = i31 Then ' x  = D
                                                                                                                    vValue3 = i37 ' u
                                                                                                                    vValue1 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If vValue1 = 0 Then
                                                                                                                If i5 = i37 Then
                                                                                                                    vValue3 = i31
                                                                                                                    vValue1 = 1
                                                                                                                End If
                                                                                                            End If

                                                                                                            If vValue1 = 1 Then

                                                                                                                ' The unmatched key of the second 15-row is screened
                                                                                                                ' next.
                                                                                                                If f2.fAdvantage_prize_4Z(vValue3) = False Then


                                                                                                                    ' vValue4 is chosen as in the first branch; if i8 is
                                                                                                                    ' in neither column 4 nor column 5 of the first
                                                                                                                    ' 24-row, no result comes from this row.
                                                                                                                    vValue1 = 0

                                                                                                                    If vValue1 = 0 Then
                                                                                                                        If i29 = i8 Then ' x  = D
                                                                                                                            vValue4 = i33 ' u
                                                                                                                            vValue1 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    If vValue1 = 0 Then
                                                                                                                        If i33 = i8 Then
                                                                                                                            vValue4 = i29
                                                                                                                            vValue1 = 1
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    If vValue1 = 1 Then


                                                                                                                        ' The leftover cell from columns 4 and 5 is the last
                                                                                                                        ' one screened.
                                                                                                                        If f2.fAdvantage_prize_4Z(vValue4) = False Then

                                                                                                                            ' Unlike the first branch, the candidate is i45
                                                                                                                            ' (column 0 of the first 24-row, equal to i28 or
                                                                                                                            ' i32), not i7. It must pass f2.fCourseIsResolved_2
                                                                                                                            ' both for n, which is 1 here, and for 2. The marker
                                                                                                                            ' part still uses Igrok and groups as (Igrok = "+"
                                                                                                                            ' And Not dangerous) Or Igrok = "0".
                                                                                                                            If f2.fCourseIsResolved_2(i45, n) And f2.fCourseIsResolved_2(i45, 2) And _
                                                                                                                                    (Igrok = "+" And Not (f2.fCheck_DangerousCagesAtDagger(i45) = True) Or Igrok = "0") Then

                                                                                                                                ' Even in this branch the result goes into
                                                                                                                                ' vPozicIgrok, and vFlag3 = 1 marks that a cell was
                                                                                                                                ' found.
                                                                                                                                vPozicIgrok = i45
                                                                                                                                vFlag3 = 1
                                                                                                                                ' Returning here skips any remaining rows in every
                                                                                                                                ' table of this branch.
                                                                                                                                Exit Sub

                                                                                                                            End If

                                                                                                                        End If

                                                                                                                    End If

                                                                                                                End If

                                                                                                            End If
                                                                                                        End If

                                                                                                End Select
                                                                                            Next i12
                                                                                        End If

                                                                                    End If

                                                                                Next i11
                                                                            End If

                                                                        End If
                                                                    End If
                                                                Next i4
                                                            End If
                                                        End If

                                                    End If

                                            End Select


                                        Next i3
                                    End If

                            End Select


                        Next i2
                    End If

                Next i1

            End If

        End If

    End Sub

End Class
