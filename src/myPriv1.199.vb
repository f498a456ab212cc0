Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    ''' <summary>
    ''' For n = 2 this scans vPozicIgrok26 against vPozicIgrok20, and for n = 1 the Protivnik
    ''' arrays; any other n does nothing. Only rows whose column 2 is 1, 2, 4, 12 or 13 are
    ''' examined. The first accepted pair writes myGlobalData.vPozicIgrok for either side, sets
    ''' vFlag3 and returns. With no match, neither is touched.
    ''' </summary>
    Private Sub fFineTuning_4Z(ByVal n As Integer)
        Dim vPozicKletka1, vPozicKletka2, vPozicKletka3, vPozicKletka4, vPozicKletka5, vPozicKletka, vPozicIgrok, vPozicIgrok2, vPozicIgrok3, vPozicProtivnik, vPozicProtivnik3, vVybPozic, vProtivPozic As Integer

        If n = 2 Then

            For vVybPozic = 0 To myGlobalData.vNumPozicIgrok26 - 1
                vPozicKletka = myGlobalData.vPozicIgrok26(vVybPozic, 2)

                Select Case vPozicKletka
                    Case 1, 2, 4, 12, 13
                        vPozicIgrok2 = myGlobalData.vPozicIgrok26(vVybPozic, 0)
                        vPozicKletka1 = myGlobalData.vPozicIgrok26(vVybPozic, 3)
                        vPozicKletka2 = myGlobalData.vPozicIgrok26(vVybPozic, 4)
                        vPozicKletka3 = myGlobalData.vPozicIgrok26(vVybPozic, 5)
                        vPozicKletka4 = myGlobalData.vPozicIgrok26(vVybPozic, 1)
                        ' The "0" side takes every listed type, while the "+" side skips type 1.
                        If myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (vPozicKletka <> 1)) Then
                            For vProtivPozic = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                vPozicIgrok = myGlobalData.vPozicIgrok20(vProtivPozic, 0)
                                vPozicKletka5 = vPozicIgrok
                                ' Only a 20 row whose column 0 equals column 0 of the candidate
                                ' row is used, and its column 1 feeds the checks.
                                If vPozicKletka5 = vPozicIgrok2 Then
                                    vPozicIgrok3 = myGlobalData.vPozicIgrok20(vProtivPozic, 1)
                                    ' And binds tighter than Or, so on the "0" side a type 1 row
                                    ' needs all three fCheck_2 tests to fail; for any other row
                                    ' the advantage test alone decides. VB And and Or do not
                                    ' short-circuit, so every f2 call here runs even once the
                                    ' result is known.
                                    If myGlobalData.f2.fNotToLoseAdvantage(vPozicIgrok3, -1, -1, 1) And ((vPozicKletka = 1) And myGlobalData.Igrok = "0" And Not myGlobalData.f2.fCheck_2(vPozicKletka1, vPozicIgrok3, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka2, vPozicIgrok3, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka3, vPozicIgrok3, n) Or (myGlobalData.Igrok = "+" Or vPozicKletka <> 1)) Then
                                        ' The stored cell is column 0 of the matched row, which
                                        ' equals column 0 of the candidate row.
                                        myGlobalData.vPozicIgrok = vPozicIgrok
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                End If
                            Next vProtivPozic
                        End If
                End Select
            Next vVybPozic
        End If

        If n = 1 Then
            For vVybPozic = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                vPozicKletka = myGlobalData.vPozicProtivnik26(vVybPozic, 2)

                Select Case vPozicKletka
                    Case 1, 2, 4, 12, 13
                        vPozicIgrok2 = myGlobalData.vPozicProtivnik26(vVybPozic, 0)
                        vPozicKletka1 = myGlobalData.vPozicProtivnik26(vVybPozic, 3)
                        vPozicKletka2 = myGlobalData.vPozicProtivnik26(vVybPozic, 4)
                        vPozicKletka3 = myGlobalData.vPozicProtivnik26(vVybPozic, 5)
                        vPozicKletka4 = myGlobalData.vPozicProtivnik26(vVybPozic, 1)
                        If myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (vPozicKletka <> 1)) Then
                            For vProtivPozic = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                vPozicProtivnik = myGlobalData.vPozicProtivnik20(vProtivPozic, 0)
                                vPozicKletka5 = vPozicProtivnik
                                If vPozicKletka5 = vPozicIgrok2 Then
                                    vPozicProtivnik3 = myGlobalData.vPozicProtivnik20(vProtivPozic, 1)
                                    ' Once this test passes, the method always ends at this row.
                                    ' The three checks below only choose which cell to store, and
                                    ' the fallback stores vPozicProtivnik.
                                    If Not myGlobalData.f2.fAdvantage_prize(vPozicProtivnik3, -1, -1, 1) And ((vPozicKletka = 1) And myGlobalData.Protivnik = "0" And Not myGlobalData.f2.fCheck_2(vPozicKletka1, vPozicProtivnik3, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka2, vPozicProtivnik3, n) And Not myGlobalData.f2.fCheck_2(vPozicKletka3, vPozicProtivnik3, n) Or (myGlobalData.Protivnik = "+" Or vPozicKletka <> 1)) Then
                                        ' Order matters. Column 1 of the 26 row is preferred
                                        ' first. Next comes the matched position if the Centre_2
                                        ' check accepts it, then column 1 again under the
                                        ' Protivnik check.
                                        If myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_Igrok(vPozicKletka4) Then
                                            myGlobalData.vPozicIgrok = vPozicKletka4
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_3_Protivnik_Centre_2(vPozicProtivnik, vPozicKletka4) Then
                                            myGlobalData.vPozicIgrok = vPozicProtivnik
                                            vFlag3 = 1
                                            Exit Sub
                                        ElseIf myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_Protivnik(vPozicKletka4) Then
                                            myGlobalData.vPozicIgrok = vPozicKletka4
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                        myGlobalData.vPozicIgrok = vPozicProtivnik
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                End If
                            Next vProtivPozic
                        End If
                End Select
            Next vVybPozic
        End If
    End Sub

    ''' <summary>
    ''' This pairs 26 rows with 24 rows and visits them by type code. For n = 1 it makes two passes
    ''' with different checks. A find writes myGlobalData.vPozicIgrok and sets vFlag3 to 1, and no
    ''' match leaves both unchanged.
    ''' </summary>
    Private Sub fFineTuning_3(ByVal n As Integer)
        Dim vPozicKletka0, vPozicKletka1, vPozicKletka2, vPozicKletka3, vPozicKletka4, vPozicKletka5, vPozicKletka6, vPozicKletka, vPozicKletka7, vNumKletka, vPozicIgrok, vPozicIgrok2, vPozicIgrok3, vPozicProtivnik, vVybPozic, vProtivPozic, vVybPozic2 As Integer

        If n = 2 Then
            ' Rows are visited by type code from 14 down, so among the accepted types 13 is tried
            ' first, then 12, 4, 2 and 1. Within one type, array order decides. Each step rescans
            ' the whole array.
            For vNumKletka = 14 To 1 Step -1 'Ев8
                For vVybPozic = 0 To myGlobalData.vNumPozicIgrok26 - 1
                    vPozicKletka = myGlobalData.vPozicIgrok26(vVybPozic, 2)
                    vPozicKletka7 = vPozicKletka
                    If vPozicKletka7 = vNumKletka Then
                        Select Case vPozicKletka
                            Case 1, 2, 4, 12, 13
                                vPozicIgrok2 = myGlobalData.vPozicIgrok26(vVybPozic, 0)
                                vPozicKletka4 = myGlobalData.vPozicIgrok26(vVybPozic, 3)
                                vPozicIgrok = myGlobalData.vPozicIgrok26(vVybPozic, 1)
                                If myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And (vPozicKletka <> 1)) Then
                                    For vProtivPozic = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        vPozicIgrok3 = myGlobalData.vPozicIgrok24(vProtivPozic, 0)
                                        vPozicKletka0 = vPozicIgrok3
                                        If vPozicKletka0 = vPozicIgrok2 Then
                                            ' And binds tighter than Or, so each Or branch stands
                                            ' alone. For row type 1, neither column 2 nor column 3
                                            ' of the 24 row may equal column 6 of the 26 row. For
                                            ' types 2, 4 and 13 they are compared with column 3.
                                            ' For type 12 they are compared with columns 3, 4 and
                                            ' 5.
                                            If vPozicKletka <> 4 And vPozicKletka <> 2 And vPozicKletka <> 13 And ((vPozicKletka <> C_F4 Or vPozicKletka <> C_F5) And myGlobalData.vPozicIgrok24(vProtivPozic, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 6) And myGlobalData.vPozicIgrok24(vProtivPozic, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 6)) Or ((vPozicKletka = 4 Or vPozicKletka = 13 Or vPozicKletka = 2) And myGlobalData.vPozicIgrok24(vProtivPozic, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 3) And myGlobalData.vPozicIgrok24(vProtivPozic, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 3)) Or ((vPozicKletka = C_F4 Or vPozicKletka = C_F5) And myGlobalData.vPozicIgrok24(vProtivPozic, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 5) And myGlobalData.vPozicIgrok24(vProtivPozic, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 5) And myGlobalData.vPozicIgrok24(vProtivPozic, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 4) And myGlobalData.vPozicIgrok24(vProtivPozic, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 4) And myGlobalData.vPozicIgrok24(vProtivPozic, 2) <> myGlobalData.vPozicIgrok26(vVybPozic, 3) And myGlobalData.vPozicIgrok24(vProtivPozic, 3) <> myGlobalData.vPozicIgrok26(vVybPozic, 3)) Then
                                                vPozicKletka1 = myGlobalData.vPozicIgrok24(vProtivPozic, 1)
                                                vPozicKletka2 = myGlobalData.vPozicIgrok24(vProtivPozic, 4)
                                                vPozicKletka3 = myGlobalData.vPozicIgrok24(vProtivPozic, 5)
                                                vPozicKletka5 = myGlobalData.vPozicIgrok24(vProtivPozic, 2)
                                                vPozicKletka6 = myGlobalData.vPozicIgrok24(vProtivPozic, 3)
                                                ' This overwrites the column 3 value read from the
                                                ' 26 row, so the test below reads column 6 of the 24
                                                ' row.
                                                vPozicKletka4 = myGlobalData.vPozicIgrok24(vProtivPozic, 6)
                                                ' The "+" side needs column 6 of the 24 row to be 0.
                                                ' The "0" side needs, for type 13 only,
                                                ' fCourseIsResolved_2 with 1 on columns 4 and 5 of
                                                ' the 24 row.
                                                If myGlobalData.f2.fNotToLoseAdvantage(vPozicKletka1, vPozicKletka5, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vPozicKletka2, vPozicKletka5, -1, 7) And myGlobalData.f2.fNotToLoseAdvantage(vPozicKletka3, vPozicKletka5, -1, 7) And ((myGlobalData.Igrok = "+" And vPozicKletka4 = 0 Or myGlobalData.Igrok = "0" And (vPozicKletka <> 13 Or vPozicKletka = 13 And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka2, 1) And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka3, 1)))) Then
                                                    ' Column 1 of the 26 row is tried before the matched
                                                    ' position itself. Arguments wrapped in parentheses,
                                                    ' such as (vPozicIgrok), are passed as values, so a
                                                    ' ByRef parameter in f2 cannot change these locals.
                                                    If myGlobalData.f2.fCourseIsResolved_2(vPozicIgrok, n) And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(vPozicIgrok) Then
                                                        myGlobalData.vPozicIgrok = vPozicIgrok
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    ElseIf myGlobalData.f2.fCourseIsResolved_2(vPozicIgrok3, n) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPozicKletka1) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPozicKletka2) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(vPozicKletka3) Then
                                                        myGlobalData.vPozicIgrok = vPozicIgrok3
                                                        vFlag3 = 1
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next vProtivPozic
                                End If
                        End Select
                    End If
                Next vVybPozic
            Next vNumKletka
        End If

        If n = 1 Then
            vVybPozic2 = 0
            ' There are two full scans. Pass 0 (vVybPozic2 = 0) tries only the centre check at the
            ' bottom, and pass 1 tries only the three checks above it, so a pass 0 match anywhere
            ' outranks every pass 1 match.
            Do
                For vNumKletka = 14 To 1 Step -1 'Ев8
                    For vVybPozic = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                        vPozicKletka = myGlobalData.vPozicProtivnik26(vVybPozic, 2)
                        vPozicKletka7 = vPozicKletka
                        If vPozicKletka7 = vNumKletka Then
                            Select Case vPozicKletka
                                Case 1, 2, 4, 12, 13
                                    vPozicIgrok2 = myGlobalData.vPozicProtivnik26(vVybPozic, 0)
                                    vPozicKletka4 = myGlobalData.vPozicProtivnik26(vVybPozic, 3)
                                    vPozicIgrok = myGlobalData.vPozicProtivnik26(vVybPozic, 1)
                                    If myGlobalData.Protivnik = "0" Or (myGlobalData.Protivnik = "+" And (vPozicKletka <> 1)) Then
                                        For vProtivPozic = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                            vPozicProtivnik = myGlobalData.vPozicProtivnik24(vProtivPozic, 0)
                                            vPozicKletka0 = vPozicProtivnik
                                            If vPozicKletka0 = vPozicIgrok2 Then
                                                ' This is the same column filter as the n = 2
                                                ' branch, read from the Protivnik arrays.
                                                If vPozicKletka <> 4 And vPozicKletka <> 2 And vPozicKletka <> 13 And ((vPozicKletka <> C_F4 Or vPozicKletka <> C_F5) And myGlobalData.vPozicProtivnik24(vProtivPozic, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 6) And myGlobalData.vPozicProtivnik24(vProtivPozic, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 6)) Or ((vPozicKletka = 4 Or vPozicKletka = 13 Or vPozicKletka = 2) And myGlobalData.vPozicProtivnik24(vProtivPozic, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3) And myGlobalData.vPozicProtivnik24(vProtivPozic, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3)) Or ((vPozicKletka = C_F4 Or vPozicKletka = C_F5) And myGlobalData.vPozicProtivnik24(vProtivPozic, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 5) And myGlobalData.vPozicProtivnik24(vProtivPozic, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 5) And myGlobalData.vPozicProtivnik24(vProtivPozic, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 4) And myGlobalData.vPozicProtivnik24(vProtivPozic, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 4) And myGlobalData.vPozicProtivnik24(vProtivPozic, 2) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3) And myGlobalData.vPozicProtivnik24(vProtivPozic, 3) <> myGlobalData.vPozicProtivnik26(vVybPozic, 3)) Then
                                                    vPozicKletka1 = myGlobalData.vPozicProtivnik24(vProtivPozic, 1)
                                                    vPozicKletka2 = myGlobalData.vPozicProtivnik24(vProtivPozic, 4)
                                                    vPozicKletka3 = myGlobalData.vPozicProtivnik24(vProtivPozic, 5)
                                                    vPozicKletka5 = myGlobalData.vPozicProtivnik24(vProtivPozic, 2)
                                                    vPozicKletka6 = myGlobalData.vPozicProtivnik24(vProtivPozic, 3)
                                                    vPozicKletka4 = myGlobalData.vPozicProtivnik24(vProtivPozic, 6)
                                                    ' The Protivnik side negates fAdvantage_prize and
                                                    ' passes 2 to fCourseIsResolved_2, where the n = 2
                                                    ' branch passes 1.
                                                    If Not myGlobalData.f2.fAdvantage_prize(vPozicKletka1, vPozicKletka5, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vPozicKletka2, vPozicKletka5, -1, 7) And Not myGlobalData.f2.fAdvantage_prize(vPozicKletka3, vPozicKletka5, -1, 7) And ((myGlobalData.Protivnik = "+" And vPozicKletka4 = 0 Or myGlobalData.Protivnik = "0" And (vPozicKletka <> 13 Or vPozicKletka = 13 And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka2, 2) And myGlobalData.f2.fCourseIsResolved_2(vPozicKletka3, 2)))) Then
                                                        If vVybPozic2 = 1 Then
                                                            If myGlobalData.f2.fCourseIsResolved_2(vPozicProtivnik, 2) And myGlobalData.f2.fCheck_3Igrok(vPozicProtivnik) Then
                                                                myGlobalData.vPozicIgrok = vPozicProtivnik
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            ElseIf myGlobalData.f2.fCourseIsResolved_2(vPozicIgrok, n) And myGlobalData.f2.fCheck_FineTuning_3_Protivnik(vPozicIgrok) And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vPozicIgrok)) Then
                                                                myGlobalData.vPozicIgrok = vPozicIgrok
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            ElseIf myGlobalData.f2.fCourseIsResolved_2(vPozicProtivnik, n) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(vPozicKletka1) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(vPozicKletka2) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(vPozicKletka3) Then
                                                                myGlobalData.vPozicIgrok = vPozicProtivnik
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If
                                                        If vVybPozic2 = 0 Then
                                                            ' A -1 in column 1 rejects the row, but And does not
                                                            ' short-circuit, so the f2 calls are still made with
                                                            ' -1.
                                                            If (vPozicIgrok <> -1) And myGlobalData.f2.fCourseIsResolved_2(vPozicIgrok, n) And myGlobalData.f2.fCheck_FineTuning_Type_C_F4_C_F5_3_Protivnik_Centre(vPozicIgrok, vPozicProtivnik) Then
                                                                myGlobalData.vPozicIgrok = vPozicIgrok
                                                                vFlag3 = 1
                                                                Exit Sub
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next vProtivPozic
                                    End If
                            End Select
                        End If
                    Next vVybPozic
                Next vNumKletka
                ' After pass 1 the loop ends even if nothing was found, and vFlag3 keeps its
                ' earlier value.
                If vVybPozic2 = 0 Then
                    vVybPozic2 = vVybPozic2 + 1
                Else
                    Exit Do
                End If
            Loop
        End If
    End Sub
End Class
