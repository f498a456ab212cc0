' Searches several position tables for a candidate value that ends a chain of six joined table
' rows; when one is found it stores the value in vPozicIgrok, sets vFlag3 to 1 and returns. The
' argument n picks the table set: n = 2 walks the vPozicIgrok… tables and rejects values for which
' f2.fAdvantage_loss is true, n = 1 walks the vPozicProtivnik… tables and rejects values for which
' f2.fAdvantage_prize_4Z is true, and any other n does nothing. Each level scans a whole table for
' rows whose key matches values carried down from the level above. It then splits a group of row
' values into the matched one and the rest, which become the keys for the next level. The first
' chain in scan order that also passes f2.fCourseIsResolved_2 and the Igrok test wins; if none
' passes, vPozicIgrok and vFlag3 keep whatever they held before the call.
Partial Public Class myPriv1
    ''' <summary>
    ''' The method reports only through vPozicIgrok and vFlag3 and never clears vFlag3, so a caller
    ''' can only tell a hit from a miss if vFlag3 held some other value before the call.
    ''' </summary>
    Private Sub fCombo114(ByVal n As Integer)
        ' A VB Dim list ending in one As clause makes every name Integer; none is reset between
        ' loop passes, so each keeps its last value until its own assignment runs again.
        Dim i29, i15, i31, i18, n0, n1, n2, n3, n4, i5, i12, i23, i1, i25, i27, i8, _
        i16, i20, i10, i11, i20_cage0, pPict0, pPict1, pPict2, i27_cage0, _
        p2_20_Cage0, p1_20_Cage0, p0_20_Cage0, i13_Pict0, i24_Pict0, i24_Pict1, _
        i24_Pict2, i_pPict1, i_pPict2, i13, i14, i17, i2Pict1, i8Pict1, i3Pict1, _
        i28, i2, i30, i3, i32, i4, i19, i6, i9, i21, i22, p2_20, p1_20, p0_20, _
        i26, i34, i35 As Integer

        ' Branch for n = 2: every table read below is a vPozicIgrok… array bounded by its
        ' vNumPozicIgrok… count.
        If n = 2 Then
            ' First level: each row of vPozicIgrok20 offers its column 0 value, i29, as the
            ' candidate answer; only rows below vNumPozicIgrok20 are read.
            For i23 = 0 To vNumPozicIgrok20 - 1
                i29 = vPozicIgrok20(i23, 0)
                ' Column 1 is the value this row is gated on just below.
                i16 = vPozicIgrok20(i23, 1)
                pPict0 = vPozicIgrok20(i23, 3)
                pPict1 = vPozicIgrok20(i23, 4)
                pPict2 = vPozicIgrok20(i23, 5)
                ' A row whose column 1 value makes fAdvantage_loss true is dropped before any
                ' inner scan, so the whole nested walk is skipped for that candidate.
                If f2.fAdvantage_loss(i16) = False Then
                    ' Second level: scans all of vPozicIgrok31 for rows keyed by the same
                    ' candidate; if several rows share that key, each one is walked in turn.
                    For i15 = 0 To vNumPozicIgrok31 - 1
                        i17 = vPozicIgrok31(i15, 0)
                        ' A Select Case with one Case works as an equality filter here; rows with
                        ' any other key fall through with no action.
                        Select Case i17
                            Case i29
                                i20_cage0 = vPozicIgrok31(i15, 0)
                                ' Columns 1 to 3 give the three partner values searched at the
                                ' next level; column 4, kept in i13_Pict0, is the value the next
                                ' row's columns 3 and 4 must avoid.
                                p2_20_Cage0 = vPozicIgrok31(i15, 1)
                                p1_20_Cage0 = vPozicIgrok31(i15, 2)
                                p0_20_Cage0 = vPozicIgrok31(i15, 3)
                                i13_Pict0 = vPozicIgrok31(i15, 4)
                                ' A constant True condition, so the body always runs whenever the
                                ' Case matched.
                                If True Then
                                    ' Third level: vPozicIgrok27 rows whose key equals any of the
                                    ' three partner values; i17 keeps the matched partner for the
                                    ' split below.
                                    For i31 = 0 To vNumPozicIgrok27 - 1
                                        i17 = vPozicIgrok27(i31, 0)
                                        Select Case i17
                                            Case p2_20_Cage0, p1_20_Cage0, p0_20_Cage0  '-- еще на троих--
                                                i18 = vPozicIgrok27(i31, 0)
                                                ' Columns 1 and 2 (i5, i1) are the pair looked up at
                                                ' the fourth level; columns 3 and 4 (i8, i11) are
                                                ' tested against i13_Pict0 here and later used to
                                                ' reject sixth-level rows.
                                                i5 = vPozicIgrok27(i31, 1)
                                                i1 = vPozicIgrok27(i31, 2)
                                                i8 = vPozicIgrok27(i31, 3)
                                                i11 = vPozicIgrok27(i31, 4)
                                                ' Negating a Boolean gives 1 for True and 0 for
                                                ' False, because VB stores True as -1, so this holds
                                                ' exactly when neither i8 nor i11 equals i13_Pict0;
                                                ' e.g. i13_Pict0 = 7, i8 = 3, i11 = 7 makes the And
                                                ' False, the value 0, and the row is skipped.
                                                If (-(i8 <> i13_Pict0 And i11 <> i13_Pict0)) Then
                                                    ' n0 works as a done flag so that only the first of
                                                    ' the three tests fills n1 and n2 with the two
                                                    ' partners other than the matched one; e.g. partners
                                                    ' (10, 20, 30) with i17 = 20 give n1 = 10 and n2 =
                                                    ' 30, and if two partners are equal the earlier test
                                                    ' wins.
                                                    n0 = 0
                                                    If n0 = 0 Then
                                                        If i17 = p2_20_Cage0 Then '-- q2--
                                                            n1 = p1_20_Cage0 : n2 = p0_20_Cage0
                                                            n0 = 1
                                                        End If
                                                    End If
                                                    If n0 = 0 Then
                                                        ' Reached only when i17 did not equal the first
                                                        ' partner.
                                                        If i17 = p1_20_Cage0 Then '-- q1--
                                                            n1 = p2_20_Cage0 : n2 = p0_20_Cage0
                                                            n0 = 1
                                                        End If
                                                    End If
                                                    If n0 = 0 Then
                                                        ' Last choice, taken when i17 equals only the third
                                                        ' partner.
                                                        If i17 = p0_20_Cage0 Then '-- q0--
                                                            n1 = p2_20_Cage0 : n2 = p1_20_Cage0
                                                            n0 = 1
                                                        End If
                                                    End If
                                                    ' n0 is always 1 here, because the Case above
                                                    ' guaranteed that i17 equals one of the three
                                                    ' partners.
                                                    If n0 = 1 Then
                                                        ' i34 is only assigned deeper in this walk, so it
                                                        ' is tested there, after the join, and not here.
                                                        If True Then
                                                            ' Fourth level: rescans vPozicIgrok20 for rows keyed
                                                            ' by i5 or i1; this may include the candidate's own
                                                            ' row if its key equals one of them.
                                                            For i12 = 0 To vNumPozicIgrok20 - 1
                                                                ' i17 is overwritten from here on, which is why n1
                                                                ' and n2 had to be taken from it before this loop
                                                                ' started.
                                                                i17 = vPozicIgrok20(i12, 0)
                                                                Select Case i17
                                                                    Case i5, i1  '-- еще на двоих--
                                                                        ' i27 becomes the matched key and drives the
                                                                        ' fifth-level lookup; column 1 (i25) is the value
                                                                        ' gated next.
                                                                        i27 = vPozicIgrok20(i12, 0)
                                                                        i25 = vPozicIgrok20(i12, 1)
                                                                        i24_Pict0 = vPozicIgrok20(i12, 3)
                                                                        i24_Pict1 = vPozicIgrok20(i12, 4)
                                                                        i24_Pict2 = vPozicIgrok20(i12, 5)
                                                                        ' Same gate as at the first level, applied to this
                                                                        ' row's column 1.
                                                                        If Not f2.fAdvantage_loss(i25) Then
                                                                            ' i_pPict1 marks the split: i27_cage0 gets the
                                                                            ' member of (i5, i1) that this row did not match,
                                                                            ' and if i5 = i1 the first test takes it.
                                                                            i_pPict1 = 0
                                                                            If i_pPict1 = 0 Then
                                                                                If i17 = i5 Then
                                                                                    i27_cage0 = i1
                                                                                    i_pPict1 = 1
                                                                                End If
                                                                            End If
                                                                            If i_pPict1 = 0 Then
                                                                                If i17 = i1 Then
                                                                                    i27_cage0 = i5
                                                                                    i_pPict1 = 1
                                                                                End If
                                                                            End If
                                                                            ' Always 1 at this point, since the Case only admits
                                                                            ' keys equal to i5 or i1.
                                                                            If i_pPict1 = 1 Then
                                                                                If True Then
                                                                                    ' Fifth level: vPozicIgrok13 rows that hold i27 in
                                                                                    ' any of columns 0, 3, 4 or 5.
                                                                                    For i13 = 0 To vNumPozicIgrok13 - 1
                                                                                        i17 = vPozicIgrok13(i13, 0)
                                                                                        i2Pict1 = vPozicIgrok13(i13, 3)
                                                                                        i8Pict1 = vPozicIgrok13(i13, 4)
                                                                                        i3Pict1 = vPozicIgrok13(i13, 5)
                                                                                        ' Unlike the other levels, the Select tests i27
                                                                                        ' against the row's four values, so a row matches if
                                                                                        ' any one of those columns equals i27.
                                                                                        Select Case i27
                                                                                            Case i17, i2Pict1, i8Pict1, i3Pict1
                                                                                                i28 = vPozicIgrok13(i13, 0)
                                                                                                i2 = vPozicIgrok13(i13, 3)
                                                                                                i30 = vPozicIgrok13(i13, 4)
                                                                                                i3 = vPozicIgrok13(i13, 5)
                                                                                                ' Columns 8 and 9 (i32, i4) must both make
                                                                                                ' fAdvantage_loss false for the row to go on.
                                                                                                i32 = vPozicIgrok13(i13, 8)
                                                                                                i4 = vPozicIgrok13(i13, 9)
                                                                                                If Not f2.fAdvantage_loss(i32) And Not f2.fAdvantage_loss(i4) Then
                                                                                                    ' n3 flags the split that sends the three row values
                                                                                                    ' other than the one equal to i27 into i19, i6 and
                                                                                                    ' i9, keeping column order; e.g. columns 0, 3, 4, 5
                                                                                                    ' = (5, 6, 9, 12) with i27 = 9 give i19 = 5, i6 = 6,
                                                                                                    ' i9 = 12.
                                                                                                    n3 = 0
                                                                                                    ' In a single-line If every colon-separated
                                                                                                    ' statement after Then belongs to that If, so n3 = 1
                                                                                                    ' is set only when the inner test holds, and later
                                                                                                    ' lines then skip.
                                                                                                    If n3 = 0 Then If i27 = i17 Then i19 = i2Pict1 : i6 = i8Pict1 : i9 = i3Pict1 : n3 = 1
                                                                                                    If n3 = 0 Then If i27 = i2Pict1 Then i19 = i17 : i6 = i8Pict1 : i9 = i3Pict1 : n3 = 1
                                                                                                    If n3 = 0 Then If i27 = i8Pict1 Then i19 = i17 : i6 = i2Pict1 : i9 = i3Pict1 : n3 = 1
                                                                                                    If n3 = 0 Then If i27 = i3Pict1 Then i19 = i17 : i6 = i2Pict1 : i9 = i8Pict1 : n3 = 1
                                                                                                    ' Always 1 here, because the Case admitted the row
                                                                                                    ' only when i27 equals one of its four values.
                                                                                                    If n3 = 1 Then
                                                                                                        If True Then
                                                                                                            ' Sixth level: vPozicIgrok24 rows keyed by any of
                                                                                                            ' i19, i6 or i9.
                                                                                                            For i14 = 0 To vNumPozicIgrok24 - 1
                                                                                                                i17 = vPozicIgrok24(i14, 0)
                                                                                                                Select Case i17
                                                                                                                    Case i19, i6, i9
                                                                                                                        ' Columns 1, 4 and 5 are the three values gated
                                                                                                                        ' below; columns 2 and 3 are compared with the
                                                                                                                        ' third-level pair i8, i11.
                                                                                                                        i21 = vPozicIgrok24(i14, 1)
                                                                                                                        i22 = vPozicIgrok24(i14, 4)
                                                                                                                        i10 = vPozicIgrok24(i14, 5)
                                                                                                                        p2_20 = vPozicIgrok24(i14, 2)
                                                                                                                        p1_20 = vPozicIgrok24(i14, 3)
                                                                                                                        p0_20 = vPozicIgrok24(i14, 0)
                                                                                                                        ' And binds tighter than Or, so this reads (p2_20 =
                                                                                                                        ' i8 And p1_20 = i11) Or (p2_20 = i11 And p1_20 =
                                                                                                                        ' i8); a row holding the same unordered pair takes
                                                                                                                        ' the empty Then and is skipped, e.g. i8 = 4, i11 =
                                                                                                                        ' 9 and columns 2, 3 = (9, 4).
                                                                                                                        If (p2_20 = i8 And p1_20 = i11 Or p2_20 = i11 And p1_20 = i8) Then
                                                                                                                        Else
                                                                                                                            ' All three of i21, i22 and i10 must make
                                                                                                                            ' fAdvantage_loss false.
                                                                                                                            If Not f2.fAdvantage_loss(i21) And Not f2.fAdvantage_loss(i22) And Not f2.fAdvantage_loss(i10) Then
                                                                                                                                ' n4 flags the split that gives i20 and i26 the two
                                                                                                                                ' keys out of i19, i6 and i9 that this row did not
                                                                                                                                ' match, with the first test winning on duplicates.
                                                                                                                                n4 = 0
                                                                                                                                If n4 = 0 Then If i17 = i19 Then i20 = i6 : i26 = i9 : n4 = 1
                                                                                                                                If n4 = 0 Then If i17 = i6 Then i20 = i19 : i26 = i9 : n4 = 1
                                                                                                                                If n4 = 0 Then If i17 = i9 Then i20 = i19 : i26 = i6 : n4 = 1
                                                                                                                                If n4 = 1 Then
                                                                                                                                    If True Then
                                                                                                                                        ' Links the chain back to the third level: i20 or
                                                                                                                                        ' i26 must equal n1 or n2, checked in the order i20
                                                                                                                                        ' = n1, i20 = n2, i26 = n1, i26 = n2. i34 becomes
                                                                                                                                        ' the other of n1 and n2 and i35 the other of i20
                                                                                                                                        ' and i26; e.g. n1 = 10, n2 = 30, i20 = 30, i26 = 44
                                                                                                                                        ' give i34 = 10 and i35 = 44. With no match i_pPict2
                                                                                                                                        ' stays 0 and the row is dropped.
                                                                                                                                        i_pPict2 = 0
                                                                                                                                        If i_pPict2 = 0 Then If i20 = n1 Then i34 = n2 : i35 = i26 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 0 Then If i20 = n2 Then i34 = n1 : i35 = i26 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 0 Then If i26 = n1 Then i34 = n2 : i35 = i20 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 0 Then If i26 = n2 Then i34 = n1 : i35 = i20 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 1 Then
                                                                                                                                            ' Both leftover values, i34 and i35, must make
                                                                                                                                            ' fAdvantage_loss false.
                                                                                                                                            If Not f2.fAdvantage_loss(i34) And Not f2.fAdvantage_loss(i35) Then
                                                                                                                                                ' Final test on the candidate:
                                                                                                                                                ' fCourseIsResolved_2(i29, n) must hold and, by
                                                                                                                                                ' precedence, either Igrok is "+" with
                                                                                                                                                ' fCheck_DangerousCagesAtDagger(i29) false, or Igrok
                                                                                                                                                ' is "0"; any other Igrok fails. And and Or do not
                                                                                                                                                ' short-circuit, so every f2 call in this condition
                                                                                                                                                ' runs.
                                                                                                                                                If f2.fCourseIsResolved_2(i29, n) And _
                                                                                                                                                ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i29) Or Igrok = "0")) Then
                                                                                                                                                    '-- мы нашли ответ--
                                                                                                                                                    vPozicIgrok = i29 : vFlag3 = 1
                                                                                                                                                    ' Exit Sub leaves all six loops at once, so the
                                                                                                                                                    ' first full chain in table order wins and later
                                                                                                                                                    ' rows are never examined.
                                                                                                                                                    Exit Sub
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            Next i14
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next i13
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next i12
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next i31
                                End If
                        End Select
                    Next i15
                End If
            Next i23
        ElseIf n = 1 Then
            ' Branch for n = 1: the same six-level walk over the vPozicProtivnik… tables, with the
            ' same columns and splits as the n = 2 branch, but with f2.fAdvantage_prize_4Z as the
            ' gate.
            For i23 = 0 To vNumPozicProtivnik20 - 1
                i29 = vPozicProtivnik20(i23, 0)
                i16 = vPozicProtivnik20(i23, 1)
                pPict0 = vPozicProtivnik20(i23, 3)
                pPict1 = vPozicProtivnik20(i23, 4)
                pPict2 = vPozicProtivnik20(i23, 5)
                ' Here a candidate row goes on only when fAdvantage_prize_4Z is false for its
                ' column 1 value.
                If Not f2.fAdvantage_prize_4Z(i16) Then
                    ' Second level, keyed by the candidate i29 as in the n = 2 branch.
                    For i15 = 0 To vNumPozicProtivnik31 - 1
                        i17 = vPozicProtivnik31(i15, 0)
                        Select Case i17
                            Case i29
                                i20_cage0 = vPozicProtivnik31(i15, 0)
                                p2_20_Cage0 = vPozicProtivnik31(i15, 1)
                                p1_20_Cage0 = vPozicProtivnik31(i15, 2)
                                p0_20_Cage0 = vPozicProtivnik31(i15, 3)
                                ' Column 4 again supplies the value that the third-level columns 3
                                ' and 4 must avoid.
                                i13_Pict0 = vPozicProtivnik31(i15, 4)
                                If True Then
                                    ' Third level over vPozicProtivnik27, keyed by any of the
                                    ' three partners.
                                    For i31 = 0 To vNumPozicProtivnik27 - 1
                                        i17 = vPozicProtivnik27(i31, 0)
                                        Select Case i17
                                            Case p2_20_Cage0, p1_20_Cage0, p0_20_Cage0  '-- еще на троих--
                                                i18 = vPozicProtivnik27(i31, 0)
                                                i5 = vPozicProtivnik27(i31, 1)
                                                i1 = vPozicProtivnik27(i31, 2)
                                                i8 = vPozicProtivnik27(i31, 3)
                                                i11 = vPozicProtivnik27(i31, 4)
                                                ' Holds only when neither i8 nor i11 equals
                                                ' i13_Pict0, by the same Boolean negation as in the
                                                ' n = 2 branch.
                                                If (-(i8 <> i13_Pict0 And i11 <> i13_Pict0)) Then
                                                    ' The first matching test sends the two unmatched
                                                    ' partners into n1 and n2, read again at the sixth
                                                    ' level.
                                                    n0 = 0
                                                    If n0 = 0 Then
                                                        If i17 = p2_20_Cage0 Then '-- q2--
                                                            n1 = p1_20_Cage0 : n2 = p0_20_Cage0
                                                            n0 = 1
                                                        End If
                                                    End If
                                                    If n0 = 0 Then
                                                        If i17 = p1_20_Cage0 Then '-- q1--
                                                            n1 = p2_20_Cage0 : n2 = p0_20_Cage0
                                                            n0 = 1
                                                        End If
                                                    End If
                                                    If n0 = 0 Then
                                                        If i17 = p0_20_Cage0 Then '-- q0--
                                                            n1 = p2_20_Cage0 : n2 = p1_20_Cage0
                                                            n0 = 1
                                                        End If
                                                    End If
                                                    ' Always 1 here, since the Case admitted only keys
                                                    ' equal to one of the partners.
                                                    If n0 = 1 Then
                                                        ' As in the player branch, i34 is tested only after
                                                        ' the join that assigns it.
                                                        If True Then
                                                            ' Fourth level rescans vPozicProtivnik20 for rows
                                                            ' keyed by i5 or i1; i17 was already used for the
                                                            ' split, so overwriting it below is expected.
                                                            For i12 = 0 To vNumPozicProtivnik20 - 1
                                                                i17 = vPozicProtivnik20(i12, 0)
                                                                Select Case i17
                                                                    Case i5, i1  '-- еще на двоих--
                                                                        i27 = vPozicProtivnik20(i12, 0)
                                                                        i25 = vPozicProtivnik20(i12, 1)
                                                                        i24_Pict0 = vPozicProtivnik20(i12, 3)
                                                                        i24_Pict1 = vPozicProtivnik20(i12, 4)
                                                                        i24_Pict2 = vPozicProtivnik20(i12, 5)
                                                                        ' The fourth-level row's column 1 is gated by
                                                                        ' fAdvantage_prize_4Z, matching the first level of
                                                                        ' this branch.
                                                                        If Not f2.fAdvantage_prize_4Z(i25) Then
                                                                            ' i27_cage0 gets the member of (i5, i1) that this
                                                                            ' row did not match.
                                                                            i_pPict1 = 0
                                                                            If i_pPict1 = 0 Then
                                                                                If i17 = i5 Then
                                                                                    i27_cage0 = i1
                                                                                    i_pPict1 = 1
                                                                                End If
                                                                            End If
                                                                            If i_pPict1 = 0 Then
                                                                                If i17 = i1 Then
                                                                                    i27_cage0 = i5
                                                                                    i_pPict1 = 1
                                                                                End If
                                                                            End If
                                                                            If i_pPict1 = 1 Then
                                                                                If True Then
                                                                                    ' Fifth level: vPozicProtivnik13 rows that contain
                                                                                    ' i27 in column 0, 3, 4 or 5.
                                                                                    For i13 = 0 To vNumPozicProtivnik13 - 1
                                                                                        i17 = vPozicProtivnik13(i13, 0)
                                                                                        i2Pict1 = vPozicProtivnik13(i13, 3)
                                                                                        i8Pict1 = vPozicProtivnik13(i13, 4)
                                                                                        i3Pict1 = vPozicProtivnik13(i13, 5)
                                                                                        Select Case i27
                                                                                            Case i17, i2Pict1, i8Pict1, i3Pict1
                                                                                                i28 = vPozicProtivnik13(i13, 0)
                                                                                                i2 = vPozicProtivnik13(i13, 3)
                                                                                                i30 = vPozicProtivnik13(i13, 4)
                                                                                                i3 = vPozicProtivnik13(i13, 5)
                                                                                                i32 = vPozicProtivnik13(i13, 8)
                                                                                                i4 = vPozicProtivnik13(i13, 9)
                                                                                                ' Columns 8 and 9 must both make fAdvantage_prize_4Z
                                                                                                ' false.
                                                                                                If Not f2.fAdvantage_prize_4Z(i32) And Not f2.fAdvantage_prize_4Z(i4) Then
                                                                                                    ' Sends the three row values other than i27 into
                                                                                                    ' i19, i6 and i9, with the earliest column winning
                                                                                                    ' on duplicates.
                                                                                                    n3 = 0
                                                                                                    If n3 = 0 Then If i27 = i17 Then i19 = i2Pict1 : i6 = i8Pict1 : i9 = i3Pict1 : n3 = 1
                                                                                                    If n3 = 0 Then If i27 = i2Pict1 Then i19 = i17 : i6 = i8Pict1 : i9 = i3Pict1 : n3 = 1
                                                                                                    If n3 = 0 Then If i27 = i8Pict1 Then i19 = i17 : i6 = i2Pict1 : i9 = i3Pict1 : n3 = 1
                                                                                                    If n3 = 0 Then If i27 = i3Pict1 Then i19 = i17 : i6 = i2Pict1 : i9 = i8Pict1 : n3 = 1
                                                                                                    If n3 = 1 Then
                                                                                                        If True Then
                                                                                                            ' Sixth level over vPozicProtivnik24, keyed by i19,
                                                                                                            ' i6 or i9.
                                                                                                            For i14 = 0 To vNumPozicProtivnik24 - 1
                                                                                                                i17 = vPozicProtivnik24(i14, 0)
                                                                                                                Select Case i17
                                                                                                                    Case i19, i6, i9
                                                                                                                        i21 = vPozicProtivnik24(i14, 1)
                                                                                                                        i22 = vPozicProtivnik24(i14, 4)
                                                                                                                        i10 = vPozicProtivnik24(i14, 5)
                                                                                                                        p2_20 = vPozicProtivnik24(i14, 2)
                                                                                                                        p1_20 = vPozicProtivnik24(i14, 3)
                                                                                                                        p0_20 = vPozicProtivnik24(i14, 0)
                                                                                                                        ' Skips a row whose columns 2 and 3 hold the
                                                                                                                        ' third-level pair i8, i11 in either order.
                                                                                                                        If (p2_20 = i8 And p1_20 = i11 Or p2_20 = i11 And p1_20 = i8) Then
                                                                                                                        Else
                                                                                                                            ' Columns 1, 4 and 5 must all make
                                                                                                                            ' fAdvantage_prize_4Z false.
                                                                                                                            If Not f2.fAdvantage_prize_4Z(i21) And Not f2.fAdvantage_prize_4Z(i22) And Not f2.fAdvantage_prize_4Z(i10) Then
                                                                                                                                ' i20 and i26 become the two keys this row did not
                                                                                                                                ' match.
                                                                                                                                n4 = 0
                                                                                                                                If n4 = 0 Then If i17 = i19 Then i20 = i6 : i26 = i9 : n4 = 1
                                                                                                                                If n4 = 0 Then If i17 = i6 Then i20 = i19 : i26 = i9 : n4 = 1
                                                                                                                                If n4 = 0 Then If i17 = i9 Then i20 = i19 : i26 = i6 : n4 = 1
                                                                                                                                If n4 = 1 Then
                                                                                                                                    If True Then
                                                                                                                                        ' Same link back to n1 and n2 as in the n = 2
                                                                                                                                        ' branch; without a match the row is dropped.
                                                                                                                                        i_pPict2 = 0
                                                                                                                                        If i_pPict2 = 0 Then If i20 = n1 Then i34 = n2 : i35 = i26 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 0 Then If i20 = n2 Then i34 = n1 : i35 = i26 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 0 Then If i26 = n1 Then i34 = n2 : i35 = i20 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 0 Then If i26 = n2 Then i34 = n1 : i35 = i20 : i_pPict2 = 1
                                                                                                                                        If i_pPict2 = 1 Then
                                                                                                                                            ' Both leftover values must make fAdvantage_prize_4Z
                                                                                                                                            ' false.
                                                                                                                                            If Not f2.fAdvantage_prize_4Z(i34) And Not f2.fAdvantage_prize_4Z(i35) Then
                                                                                                                                                ' Unlike the n = 2 branch, this also requires
                                                                                                                                                ' fCourseIsResolved_2(i29, 2), so the candidate must
                                                                                                                                                ' pass the test for both 1 and 2; the Igrok test is
                                                                                                                                                ' unchanged.
                                                                                                                                                If f2.fCourseIsResolved_2(i29, n) And f2.fCourseIsResolved_2(i29, 2) And _
                                                                                                                                                ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(i29) Or Igrok = "0")) Then
                                                                                                                                                    '-- мы нашли ответ--
                                                                                                                                                    vPozicIgrok = i29 : vFlag3 = 1
                                                                                                                                                    ' The answer goes into the same vPozicIgrok and
                                                                                                                                                    ' vFlag3 as in the n = 2 branch, so only the n the
                                                                                                                                                    ' caller passed shows which table set produced it.
                                                                                                                                                    Exit Sub
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                End Select
                                                                                                            Next i14
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next i13
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next i12
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next i31
                                End If
                        End Select
                    Next i15
                End If
            Next i23
        End If
    End Sub
End Class
