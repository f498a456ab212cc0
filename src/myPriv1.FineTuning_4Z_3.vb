' Both routines choose a cell for myGlobalData.vPozicIgrok by pairing rows of a 26 table with rows
' of a 20 or 24 table that share the same column 0 value. With n = 2 they read the Igrok tables,
' with n = 1 the Protivnik tables, and any other n does nothing. Only 26 rows whose column 2 type
' is 1, 2, 4, 12 or 13 are used, and type 1 only when the side's mark is "0". Each pairing is
' filtered by f2 predicates. The first success writes vPozicIgrok, sets the shared field vFlag3 to
' 1 and returns; if nothing passes, both are left as they were.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    ''' <summary>
    ''' Scans 26 rows in array order and takes the first 20 row on the same position that passes the
    ''' f2 tests, so row order in the tables decides ties.
    ''' </summary>
    Private Sub fFineTuning_4Z(ByVal n As Integer)
        ' In VB.NET every name in this Dim list is an Integer, not only the last.
        Dim vPozicKletka1, vPozicKletka2, vPozicKletka3, vPozicKletka4, vPozicKletka5, vType26, vPozicIgrok20_0, v26_0, vPozicIgrok20_1, vPozicProtivnik20_0, vPozicProtivnik20_1, vVybPozic, i20 As Integer

        If n = 2 Then

            For vVybPozic = 0 To myGlobalData.vNumPozicIgrok26 - 1
                ' Column 2 of a 26 row holds its type; columns 0, 1, 3, 4 and 5 are read below as
                ' positions.
                vType26 = myGlobalData.vPozicIgrok26(vVybPozic, 2)

                Select Case vType26
                    Case 1, 2, 4, 12, 13
                        v26_0 = myGlobalData.vPozicIgrok26(vVybPozic, 0)
                        vPozicKletka1 = myGlobalData.vPozicIgrok26(vVybPozic, 3)
                        vPozicKletka2 = myGlobalData.vPozicIgrok26(vVybPozic, 4)
                        vPozicKletka3 = myGlobalData.vPozicIgrok26(vVybPozic, 5)
                        vPozicKletka4 = myGlobalData.vPozicIgrok26(vVybPozic, 1)
                        ' "+" skips type 1 rows entirely, so a type 1 row reaches the inner loop
                        ' only when Igrok is "0".
                        If myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (vType26 <> 1)) Then
                            For i20 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                vPozicIgrok20_0 = myGlobalData.vPozicIgrok20(i20, 0)
                                vPozicKletka5 = vPozicIgrok20_0
                                ' Column 0 must match, so the value stored below is always equal
                                ' to v26_0.
                                If vPozicKletka5 = v26_0 Then
                                    vPozicIgrok20_1 = myGlobalData.vPozicIgrok20(i20, 1)
                                    ' And binds tighter than Or, so the bracket is true for any
                                    ' "+" row and for "0" rows of types other than 1; only a type
                                    ' 1 row also needs all three fCheck_2 calls false. And and Or
                                    ' evaluate both sides, so every f2 call here runs for each
                                    ' matching 20 row.
                                    If myGlobalData.f2.fNotToLoseAdvantage(vPozicIgrok20_1, -1, -1, 1) And ((vType26 = 1) And myGlobalData.Igrok = "0" And Not myGlobalData.f2.fCheck_2(vPozicKletka1, vPozicIgrok20_1, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka2, vPozicIgrok20_1, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka3, vPozicIgrok20_1, n) Or (myGlobalData.Igrok = "+" Or vType26 <> 1)) Then
                                        myGlobalData.vPozicIgrok = vPozicIgrok20_0
                                        ' vFlag3 is only set together with a write to vPozicIgrok,
                                        ' so its value 1 marks that this routine chose the cell.
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                End If
                            Next i20
                        End If
                End Select
            Next vVybPozic
        End If

        ' Reads the opponent tables, but the chosen cell still goes into myGlobalData.vPozicIgrok,
        ' as in the n = 2 branch.
        If n = 1 Then
            For vVybPozic = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                vType26 = myGlobalData.vPozicProtivnik26(vVybPozic, 2)

                Select Case vType26
                    Case 1, 2, 4, 12, 13
                        v26_0 = myGlobalData.vPozicProtivnik26(vVybPozic, 0)
                        vPozicKletka1 = myGlobalData.vPozicProtivnik26(vVybPozic, 3)
                        vPozicKletka2 = myGlobalData.vPozicProtivnik26(vVybPozic, 4)
                        vPozicKletka3 = myGlobalData.vPozicProtivnik26(vVybPozic, 5)
                        vPozicKletka4 = myGlobalData.vPozicProtivnik26(vVybPozic, 1)
                        ' Same gate as for n = 2, applied to the Protivnik mark.
                        If myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (vType26 <> 1)) Then
                            For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                vPozicProtivnik20_0 = myGlobalData.vPozicProtivnik20(i20, 0)
                                vPozicKletka5 = vPozicProtivnik20_0
                                If vPozicKletka5 = v26_0 Then
                                    ' Unlike the n = 2 branch, the advantage test below is negated
                                    ' and uses fAdvantage_prize on column 1 of the matched 20 row.
                                    vPozicProtivnik20_1 = myGlobalData.vPozicProtivnik20(i20, 1)
                                    ' Once this test passes, the method always ends at this row.
                                    ' The three checks below only choose which cell to store, and
                                    ' the fallback stores vPozicProtivnik20_0.
                                    If Not myGlobalData.f2.fAdvantage_prize(vPozicProtivnik20_1, -1, -1, 1) And ((vType26 = 1) And myGlobalData.Protivnik = "0" And Not myGlobalData.f2.fCheck_2(vPozicKletka1, vPozicProtivnik20_1, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka2, vPozicProtivnik20_1, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka3, vPozicProtivnik20_1, n) Or (myGlobalData.Protivnik = "+" Or vType26 <> 1)) Then
                                        ' vPozicKletka4 is column 1 of the 26 row, so it is
                                        ' preferred over the matched position when the Igrok check
                                        ' accepts it.
                                        If myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_Igrok(vPozicKletka4) Then
                                            myGlobalData.vPozicIgrok = vPozicKletka4
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_3_Protivnik_Centre_2(vPozicProtivnik20_0, vPozicKletka4) Then
                                            myGlobalData.vPozicIgrok = vPozicProtivnik20_0
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_Protivnik(vPozicKletka4) Then
                                            myGlobalData.vPozicIgrok = vPozicKletka4
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                        ' Reached when none of the three checks holds, so a
                                        ' passing row always produces a result here.
                                        myGlobalData.vPozicIgrok = vPozicProtivnik20_0
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                End If
                            Next i20
                        End If
                End Select
            Next vVybPozic
        End If
    End Sub

    ''' <summary>
    ''' Like fFineTuning_4Z, but it pairs 26 rows with 24 rows, visits 26 rows grouped by type, and
    ''' can keep scanning after a row passes its filters if no cell is accepted.
    ''' </summary>
    Private Sub fFineTuning_3(ByVal n As Integer)
        Dim vPozicKletka0, vPozicKletka1, vPozicKletka2, vPozicKletka3, vPozicKletka4, vPozicKletka5, vPozicKletka6, vType26, vPozicKletka7, vNumKletka, v26_1, v26_0, vPozicIgrok24_0, vPozicProtivnik24_0, vVybPozic, i24, vVybPozic2 As Integer

        If n = 2 Then
            ' Types are visited from high to low. For example, with rows of types 1, 13 and 4 the
            ' order is 13, then 4, then 1, with array order inside each type. Each of the 14 steps
            ' rescans the whole 26 table.
            For vNumKletka = 14 To 1 Step -1 'Ев8
                For vVybPozic = 0 To myGlobalData.vNumPozicIgrok26 - 1
                    vType26 = myGlobalData.vPozicIgrok26(vVybPozic, 2)
                    vPozicKletka7 = vType26
                    ' Types 14, 3 and 5 to 11 match a step here but then fall through the Select,
                    ' so only types 13, 12, 4, 2 and 1 do any work.
                    If vPozicKletka7 = vNumKletka Then
                        Select Case vType26
                            Case 1, 2, 4, 12, 13
                                v26_0 = myGlobalData.vPozicIgrok26(vVybPozic, 0)
                                vPozicKletka4 = myGlobalData.vPozicIgrok26(vVybPozic, 3)
                                v26_1 = myGlobalData.vPozicIgrok26(vVybPozic, 1)
                                ' Same gate as in fFineTuning_4Z: a "+" side never uses type 1
                                ' rows.
                                If myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (vType26 <> 1)) Then
                                    For i24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        vPozicIgrok24_0 = myGlobalData.vPozicIgrok24(i24, 0)
                                        vPozicKletka0 = vPozicIgrok24_0
                                        If vPozicKletka0 = v26_0 Then
                                            ' A 24 row passes if any one of three rules holds.
                                            ' Types other than 2, 4 and 13 need its columns 2 and
                                            ' 3 to differ from column 6 of the 26 row. Types 2, 4
                                            ' and 13 need them to differ from column 3. Types
                                            ' equal to C_F4 or C_F5 need them to differ from
                                            ' columns 3, 4 and 5.
                                            If vType26 <> 4 And vType26 <> 2 And vType26 <> 13 And ((vType26 <> C_F4 Or vType26 <> C_F5) And myGlobalData.vPozicIgrok24(i24, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 6) And myGlobalData.vPozicIgrok24(i24, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 6)) Or ((vType26 = 4 Or vType26 = 13 Or vType26 = 2) And myGlobalData.vPozicIgrok24(i24, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 3) And myGlobalData.vPozicIgrok24(i24, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 3)) Or ((vType26 = C_F4 Or vType26 = C_F5) And myGlobalData.vPozicIgrok24(i24, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 5) And myGlobalData.vPozicIgrok24(i24, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 5) And myGlobalData.vPozicIgrok24(i24, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 4) And myGlobalData.vPozicIgrok24(i24, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 4) And myGlobalData.vPozicIgrok24(i24, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 3) And myGlobalData.vPozicIgrok24(i24, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 3)) Then
                                                vPozicKletka1 = myGlobalData.vPozicIgrok24(i24, 1)
                                                vPozicKletka2 = myGlobalData.vPozicIgrok24(i24, 4)
                                                vPozicKletka3 = myGlobalData.vPozicIgrok24(i24, 5)
                                                vPozicKletka5 = myGlobalData.vPozicIgrok24(i24, 2)
                                                vPozicKletka6 = myGlobalData.vPozicIgrok24(i24, 3)
                                                ' This overwrites the column 3 value read above;
                                                ' from here vPozicKletka4 is column 6 of the 24 row,
                                                ' which the "+" test below requires to be 0.
                                                vPozicKletka4 = myGlobalData.vPozicIgrok24(i24, 6)
                                                ' Columns 1, 4 and 5 must each pass
                                                ' fNotToLoseAdvantage with column 2 and mode 7. A
                                                ' "+" side then needs column 6 to be 0. A "0" side
                                                ' passes, except that a type 13 row also needs
                                                ' columns 4 and 5 to pass fCourseIsResolved_2 with
                                                ' argument 1.
                                                If myGlobalData.f2.fNotToLoseAdvantage(vPozicKletka1, vPozicKletka5, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vPozicKletka2, vPozicKletka5, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vPozicKletka3, vPozicKletka5, -1, 7) And ((myGlobalData.Igrok = "+" And vPozicKletka4 = 0 Or myGlobalData.Igrok = "0" And (vType26 <> 13 Or vType26 = 13 And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka2, 1) And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka3, 1)))) Then
                                                    ' Column 1 of the 26 row is tried before the matched
                                                    ' position itself. Arguments wrapped in parentheses,
                                                    ' such as (v26_1), are passed as values, so a
                                                    ' ByRef parameter in f2 cannot change these locals.
                                                    If myGlobalData.f2.fCourseIsResolved_2(v26_1, n) And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(v26_1) Then
                                                        myGlobalData.vPozicIgrok = v26_1
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    ElseIf myGlobalData.f2.fCourseIsResolved_2(vPozicIgrok24_0, n) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPozicKletka1) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPozicKletka2) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPozicKletka3) Then
                                                        myGlobalData.vPozicIgrok = vPozicIgrok24_0
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next i24
                                End If
                        End Select
                    End If
                Next vVybPozic
            Next vNumKletka
        End If

        If n = 1 Then
            ' vVybPozic2 counts passes over the whole search: pass 0 looks only for a column 1
            ' cell accepted by the Centre check, and pass 1 tries the other candidates.
            vVybPozic2 = 0
            Do
                For vNumKletka = 14 To 1 Step -1 'Ев8
                    For vVybPozic = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                        vType26 = myGlobalData.vPozicProtivnik26(vVybPozic, 2)
                        vPozicKletka7 = vType26
                        ' The same descending type order as for n = 2 is used on both passes.
                        If vPozicKletka7 = vNumKletka Then
                            Select Case vType26
                                Case 1, 2, 4, 12, 13
                                    v26_0 = myGlobalData.vPozicProtivnik26(vVybPozic, 0)
                                    vPozicKletka4 = myGlobalData.vPozicProtivnik26(vVybPozic, 3)
                                    v26_1 = myGlobalData.vPozicProtivnik26(vVybPozic, 1)
                                    If myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (vType26 <> 1)) Then
                                        For i24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            vPozicProtivnik24_0 = myGlobalData.vPozicProtivnik24(i24, 0)
                                            vPozicKletka0 = vPozicProtivnik24_0
                                            If vPozicKletka0 = v26_0 Then
                                                ' Same three-rule filter as in the n = 2 branch,
                                                ' applied to the Protivnik tables.
                                                If vType26 <> 4 And vType26 <> 2 And vType26 <> 13 And ((vType26 <> C_F4 Or vType26 <> C_F5) And myGlobalData.vPozicProtivnik24(i24, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 6) And myGlobalData.vPozicProtivnik24(i24, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 6)) Or ((vType26 = 4 Or vType26 = 13 Or vType26 = 2) And myGlobalData.vPozicProtivnik24(i24, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3) And myGlobalData.vPozicProtivnik24(i24, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3)) Or ((vType26 = C_F4 Or vType26 = C_F5) And myGlobalData.vPozicProtivnik24(i24, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 5) And myGlobalData.vPozicProtivnik24(i24, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 5) And myGlobalData.vPozicProtivnik24(i24, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 4) And myGlobalData.vPozicProtivnik24(i24, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 4) And myGlobalData.vPozicProtivnik24(i24, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3) And myGlobalData.vPozicProtivnik24(i24, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3)) Then
                                                    vPozicKletka1 = myGlobalData.vPozicProtivnik24(i24, 1)
                                                    vPozicKletka2 = myGlobalData.vPozicProtivnik24(i24, 4)
                                                    vPozicKletka3 = myGlobalData.vPozicProtivnik24(i24, 5)
                                                    vPozicKletka5 = myGlobalData.vPozicProtivnik24(i24, 2)
                                                    vPozicKletka6 = myGlobalData.vPozicProtivnik24(i24, 3)
                                                    vPozicKletka4 = myGlobalData.vPozicProtivnik24(i24, 6)
                                                    If Not myGlobalData.f2.fAdvantage_prize(vPozicKletka1, vPozicKletka5, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vPozicKletka2, vPozicKletka5, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vPozicKletka3, vPozicKletka5, -1, 7) And ((myGlobalData.Protivnik = "+" And vPozicKletka4 = 0 Or myGlobalData.Protivnik = "0" And (vType26 <> 13 Or vType26 = 13 And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka2, 2) And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka3, 2)))) Then
                                                        ' On pass 1 the candidates are tried in order: the
                                                        ' matched 24 position through fCheck_3Igrok, then
                                                        ' column 1 of the 26 row, then the matched position
                                                        ' if no cell trips fCheck_FineTuning2_3_Igrok.
                                                        If vVybPozic2 = 1 Then
                                                            If myGlobalData.f2.fCourseIsResolved_2(vPozicProtivnik24_0, 2) And myGlobalData.f2.fCheck_3Igrok(vPozicProtivnik24_0) Then
                                                                myGlobalData.vPozicIgrok = vPozicProtivnik24_0
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            ElseIf myGlobalData.f2.fCourseIsResolved_2(v26_1, n) And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(v26_1) And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(v26_1)) Then
                                                                myGlobalData.vPozicIgrok = v26_1
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            ElseIf myGlobalData.f2.fCourseIsResolved_2(vPozicProtivnik24_0, n) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(vPozicKletka1) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(vPozicKletka2) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(vPozicKletka3) Then
                                                                myGlobalData.vPozicIgrok = vPozicProtivnik24_0
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If
                                                        ' Pass 0 can only choose column 1 of the 26 row, so
                                                        ' this cell wins over every pass 1 candidate in the
                                                        ' whole table.
                                                        If vVybPozic2 = 0 Then
                                                            ' Pass 0 skips rows whose column 1 is -1 before any
                                                            ' f2 call sees that value.
                                                            If (v26_1 <> -1) And myGlobalData.f2.fCourseIsResolved_2(v26_1, n) And myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_3_Protivnik_Centre(v26_1, vPozicProtivnik24_0) Then
                                                                myGlobalData.vPozicIgrok = v26_1
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next i24
                                    End If
                            End Select
                        End If
                    Next vVybPozic
                Next vNumKletka
                ' Runs after each full scan: after pass 0 it starts pass 1, and after pass 1 it
                ' leaves the loop, so the Do runs at most twice.
                If vVybPozic2 = 0 Then
                    vVybPozic2 = vVybPozic2 + 1
                Else
                    Exit Do
                End If
            Loop
        End If
    End Sub
End Class
