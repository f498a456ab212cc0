' Searches integer position tables held on the class (vPozicIgrok15/20/24 and
' vPozicProtivnik15/20/24/30) for a chain of rows linked by equal column values. On the first
' chain that passes every f2 test, it writes one key into vPozicIgrok, sets vFlag3 to 1 and
' returns. fProtection_Combo19 walks the Igrok 20, 24, 15 and 24 tables and then the Protivnik 30
' table. fCombo19 walks the 20, 24, 15, 15 and 24 tables, over the Igrok tables when n = 2 and the
' Protivnik tables when n = 1. Both methods use the class fields vPos1_1, vPos2_1 and vPos3_1 as
' scratch. Neither method clears vFlag3 or vPozicIgrok, so a miss leaves their earlier values in
' place.
Partial Public Class myPriv1


    ''' <summary>
    ''' Chain order is a 20 row, then a 24 row sharing a candidate with it, then 15 rows keyed by
    ''' that 24 row's columns 0 or 1, then 24 rows keyed by the 15 row's columns 1 or 2, and finally
    ''' a Protivnik30 row with the same key; the first complete chain ends the method.
    ''' </summary>
    Private Sub fProtection_Combo19()

        'New 28.02 2.IF EL19, Kz39, EL15, Kz15, EM9, WL15, CM12
        're
        Dim ok As Integer
        Dim vRez As Integer
        Dim i As Integer
        Dim vPos1_2, x, vEl19, vKz19, vQl19, vN19, vQl19Z, vEl24, vKz24, vQl24, vN24, vQl24Z, o, vEl15, vKz15, vQl15, vN15, vQl15Z, vPos1_1Z, vKz15Z As Integer
        Dim p, vEm9, vKz9, vQm9, vN9, vQm9Z, vPos1_2Z As Integer
        Dim z, vEm12, vKz12, vQm12, vN12, vQm12Z, vEm12Z As Integer
        Dim vPos3_1 As Integer
        For x = 0 To vNumPozicIgrok20 - 1
            ' Each 20 row offers three candidate values, from columns 3, 4 and 5, that a 24 row
            ' must share in its column 2 or 3.
            vEl19 = vPozicIgrok20(x, 0) : vKz19 = vPozicIgrok20(x, 1) : vQl19 = vPozicIgrok20(x, 3) : vN19 = vPozicIgrok20(x, 4) : vQl19Z = vPozicIgrok20(x, 5)
            For i = 0 To vNumPozicIgrok24 - 1
                vEl24 = vPozicIgrok24(i, 0) : vKz24 = vPozicIgrok24(i, 1) : vN24 = vPozicIgrok24(i, 4) : vQl24Z = vPozicIgrok24(i, 5)
                vQl24 = vPozicIgrok24(i, 2) : vQm12 = vPozicIgrok24(i, 3) : vEm12Z = vPozicIgrok24(i, 6)
                ' ok is cleared for every 24 row, so a match cannot carry over from an earlier
                ' row; vRez is read only when ok is 1, so an old vRez never matters.
                ok = 0
                If ok = 0 Then ' EL24 или Kz24=  Ql19 или N19=Ql19Z
                    ' Column 2 is tried first, so if both columns match, vRez takes column 2.
                    ' Example: with candidates 7, 9, 11, columns 2 and 3 holding 9 and 11 give
                    ' vRez = 9; holding 5 and 11 give vRez = 11; holding 5 and 6 leave ok at 0 and
                    ' skip the row.
                    Select Case vQl24 : Case vQl19, vN19, vQl19Z : ok = 1 : vRez = vQl24 : End Select
                End If
                If ok = 0 Then
                    Select Case vQm12 : Case vQl19, vN19, vQl19Z : ok = 1 : vRez = vQm12 : End Select
                End If
                If ok = 1 Then
                    ' Columns 0, 1, 4 and 5 of the 24 row must all make f2.fAdvantage_loss return
                    ' False; VB And does not short-circuit, so all four calls run even after one
                    ' fails.
                    If Not f2.fAdvantage_loss(vEl24) And Not f2.fAdvantage_loss(vKz24) And Not f2.fAdvantage_loss(vN24) And Not f2.fAdvantage_loss(vQl24Z) Then
                        For o = 0 To vNumPozicIgrok15 - 1
                            ' vPos1_1 is not declared in either method and so is shared with the
                            ' class; Select Case reads it once, so the inner loops that reuse it
                            ' do not change the Case this row already took.
                            vPos1_1 = vPozicIgrok15(o, 0)
                            Select Case vPos1_1
                                Case vEl24, vKz24
                                    ' Columns 1 and 2 of this 15 row key the next 24 scan, columns
                                    ' 6 and 7 are tested next, and column 8 feeds the Igrok rule.
                                    vQl15 = vPozicIgrok15(o, 3) : vKz15 = vPozicIgrok15(o, 1) : vN15 = vPozicIgrok15(o, 2) : vEm12 = vPozicIgrok15(o, 6) : vQm12Z = vPozicIgrok15(o, 7) : vPos1_1Z = vPozicIgrok15(o, 0) : vKz15Z = vPozicIgrok15(o, 8)
                                    ' And binds tighter than Or, so this reads Igrok = "0" Or
                                    ' (Igrok = "+" And (...)); with "+", column 6 of the outer 24
                                    ' row or column 8 of this 15 row must be 1, and any other
                                    ' Igrok value rejects every row.
                                    If Not f2.fAdvantage_loss(vEm12) And Not f2.fAdvantage_loss(vQm12Z) And (Igrok = "0" Or Igrok = "+" And (vEm12Z = 1 Or vKz15Z = 1)) Then
                                        ' The 24 table is scanned again from its first row, so
                                        ' this scan can meet the outer row i itself.
                                        For p = 0 To vNumPozicIgrok24 - 1
                                            vPos1_1 = vPozicIgrok24(p, 0)
                                            Select Case vPos1_1
                                                Case vKz15, vN15
                                                    ' In this second 24 row the columns play other
                                                    ' roles: columns 2 and 3 are compared with vRez, and
                                                    ' columns 1, 2 and 3 are tested; vPos1_2Z restarts
                                                    ' at 0 for each row.
                                                    vQm9 = vPozicIgrok24(p, 1) : vN9 = vPozicIgrok24(p, 4) : vQm9Z = vPozicIgrok24(p, 5) : vEm9 = vPozicIgrok24(p, 2) : vKz9 = vPozicIgrok24(p, 3) : vPos1_2Z = 0
                                                    If vPos1_2Z = 0 Then
                                                        ' The chain closes only if the value matched in the
                                                        ' first 24 row reappears here. Example: vRez = 9 and
                                                        ' columns 2 and 3 holding 4 and 9 set vPos1_2Z to 1.
                                                        Select Case vRez
                                                            Case vEm9, vKz9 : vPos1_2Z = 1
                                                        End Select
                                                    End If
                                                    If vPos1_2Z = 1 Then
                                                        If Not f2.fAdvantage_loss(vQm9) And Not f2.fAdvantage_loss(vEm9) And Not f2.fAdvantage_loss(vKz9) Then
                                                            ' vPos1_1 still holds this 24 row's key, equal to
                                                            ' vKz15 or vN15; it is saved in vPos2_1 because the
                                                            ' next loop overwrites vPos1_1.
                                                            vPos2_1 = vPos1_1
                                                            ' Only a Protivnik30 row whose column 0 equals the
                                                            ' saved key continues; no other column of that table
                                                            ' is read.
                                                            For z = 0 To vNumPozicProtivnik30 - 1
                                                                vPos1_1 = vPozicProtivnik30(z, 0)
                                                                Select Case vPos1_1
                                                                    Case vPos2_1
                                                                        ' vPos3_1 becomes the other of the 15 row's two
                                                                        ' keys: key vKz15 picks vN15, and key vN15 picks
                                                                        ' vKz15; if the two are equal, both lines run and
                                                                        ' vPos3_1 gets that same value.
                                                                        If vPos1_1 = vKz15 Then vPos3_1 = vN15
                                                                        If vPos1_1 = vN15 Then vPos3_1 = vKz15
                                                                        If Not f2.fAdvantage_loss(vPos3_1) Then
                                                                            ' The result is the shared key (vKz15 or vN15); Exit
                                                                            ' Sub stops every loop, so earlier rows in each
                                                                            ' table take precedence over later ones.
                                                                            vPozicIgrok = vPos1_1
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                End Select
                                                            Next
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
        Next


    End Sub
    ''' <summary>
    ''' n picks the side. n = 2 searches the Igrok tables, using f2.fAdvantage_loss and
    ''' f2.fNotToLoseAdvantage. n = 1 searches the Protivnik tables, using negated
    ''' f2.fAdvantage_prize_4Z and f2.fAdvantage_prize in the same places. Any other n does nothing.
    ''' </summary>
    Private Sub fCombo19(ByVal n As Integer)

        'New 28.02 2.IF EL19, Kz39, EL15, Kz15, EM9, WL15, CM12
        're
        Dim i As Integer
        Dim ok As Integer
        Dim x, vEl19, vKz19, vQl19, vN19, vQl19Z, vEl24, vKz24, vQl24, vN24, vQl24Z, vEl15, vKz15, vQl15, vN15, vQl15Z, vPos1_1Z As Integer
        Dim y, vEm9, vKz9, vQm9, vN9, vQm9Z, vPos1_2, vPos1_2Z, vPos1Z, vPos2_1Z As Integer
        Dim z, vEm12, vKz12, vQm12, vN12, vQm12Z, vEm12Z As Integer
        Dim vEm24 As Integer

        ' The _t1 to _t5 counters and the _t1/_t2 suffixed copies keep each nesting level's values
        ' apart, so an inner row cannot overwrite an outer row's columns before they are compared.
        Dim _t1 As Integer
        Dim vEl19_t1 As Integer
        Dim vKz19_t1 As Integer
        Dim vQl19_t1 As Integer
        Dim vN19_t1 As Integer
        Dim vQl19Z_t1 As Integer
        Dim vEl24_t1 As Integer
        Dim vKz24_t1 As Integer
        Dim vQl24_t1 As Integer
        Dim vN24_t1 As Integer
        Dim vQl24Z_t1 As Integer
        Dim ok1_t1 As Integer
        Dim vEl15_t1 As Integer
        Dim vKz15_t1 As Integer
        Dim vQl15_t1 As Integer
        Dim vN15_t1 As Integer
        Dim vQl15Z_t1 As Integer
        Dim vEm12_t1 As Integer
        Dim vQm12Z_t1 As Integer
        Dim vPos1_1Z_t1 As Integer
        Dim vKz15Z_t1 As Integer

        Dim _t2 As Integer
        Dim vEl19_t2 As Integer
        Dim vKz19_t2 As Integer
        Dim vQl19_t2 As Integer
        Dim vN19_t2 As Integer
        Dim vQl19Z_t2 As Integer
        Dim vEl24_t2 As Integer
        Dim vKz24_t2 As Integer
        Dim vQl24_t2 As Integer
        Dim vQm12_t2 As Integer
        Dim vN24_t2 As Integer
        Dim vQl24Z_t2 As Integer
        Dim ok1_t2 As Integer
        Dim vEl15_t2 As Integer
        Dim vKz15_t2 As Integer
        Dim vQl15_t2 As Integer
        Dim vN15_t2 As Integer
        Dim vQl15Z_t2 As Integer
        Dim vEm12_t2 As Integer
        Dim vQm12Z_t2 As Integer
        Dim vPos1_1Z_t2 As Integer
        Dim vKz15Z_t2 As Integer

        Dim _t3 As Integer
        Dim _t4 As Integer
        Dim _t5 As Integer
        ' Levels are a 20 row, then a 24 row sharing a candidate with it, then a 15 row keyed by
        ' that 24 row, then a second 15 row keyed by the first, and finally a 24 row keyed by the
        ' second.
        If n = 2 Then ' 2.EL19 или Kz39 - RE-5, выход 5-х на EL15 или Kz15
            For _t1 = 0 To vNumPozicIgrok20 - 1
                vEl19_t1 = vPozicIgrok20(_t1, 0) : vKz19_t1 = vPozicIgrok20(_t1, 1) : vQl19_t1 = vPozicIgrok20(_t1, 3) : vN19_t1 = vPozicIgrok20(_t1, 4) : vQl19Z_t1 = vPozicIgrok20(_t1, 5)
                For _t2 = 0 To vNumPozicIgrok24 - 1
                    vEl24_t2 = vPozicIgrok24(_t2, 0) : vKz24_t2 = vPozicIgrok24(_t2, 1) : vN24_t2 = vPozicIgrok24(_t2, 4) : vQl24Z_t2 = vPozicIgrok24(_t2, 5)
                    vQl24_t2 = vPozicIgrok24(_t2, 2) : vQm12_t2 = vPozicIgrok24(_t2, 3)
                    ok1_t2 = 0
                    If ok1_t2 = 0 Then ' EL24 или Kz24=  Ql19 или N19=Ql19Z
                        ' Whichever of columns 2 and 3 matches a candidate goes to vEl19_t2, and
                        ' the other goes to vKz19_t2, with column 2 tried first. Example:
                        ' candidates 7, 9, 11 and columns 5, 11 give vEl19_t2 = 11 and vKz19_t2 =
                        ' 5; the second 15 row must later match 5.
                        Select Case vQl24_t2
                            Case vQl19_t1, vN19_t1, vQl19Z_t1 : ok1_t2 = 1 : vEl19_t2 = vQl24_t2 : vKz19_t2 = vQm12_t2
                        End Select
                    End If
                    If ok1_t2 = 0 Then
                        Select Case vQm12_t2
                            Case vQl19_t1, vN19_t1, vQl19Z_t1 : ok1_t2 = 1 : vEl19_t2 = vQm12_t2 : vKz19_t2 = vQl24_t2
                        End Select
                    End If
                    If ok1_t2 = 1 Then
                        ' Columns 0 and 1 must make f2.fAdvantage_loss return False, while columns
                        ' 4 and 5 each go to f2.fNotToLoseAdvantage with column 2, -1 and 2, and
                        ' must return True.
                        If Not f2.fAdvantage_loss(vEl24_t2) And Not f2.fAdvantage_loss(vKz24_t2) And f2.fNotToLoseAdvantage(vN24_t2, vQl24_t2, -1, 2) And _
                        f2.fNotToLoseAdvantage(vQl24Z_t2, vQl24_t2, -1, 2) Then
                            For _t3 = 0 To vNumPozicIgrok15 - 1
                                vPos1_1 = vPozicIgrok15(_t3, 0)
                                Select Case vPos1_1
                                    Case vEl24_t2, vKz24_t2
                                        ' This first 15 row is keyed by the 24 row's column 0 or
                                        ' 1; its columns 1 and 2 key the second 15 scan, and its
                                        ' column 3 must reappear in the final 24 row.
                                        vQl15_t1 = vPozicIgrok15(_t3, 3) : vKz15_t1 = vPozicIgrok15(_t3, 1) : vN15_t1 = vPozicIgrok15(_t3, 2)
                                        vEm12_t1 = vPozicIgrok15(_t3, 6) : vQm12Z_t1 = vPozicIgrok15(_t3, 7) : vPos1_1Z_t1 = vPozicIgrok15(_t3, 0) : vKz15Z_t1 = vPozicIgrok15(_t3, 8)
                                        ' ok1_t2 is reused as a fresh flag; the 24 row has already
                                        ' passed, so clearing it affects only this 15 row.
                                        ok1_t2 = 0
                                        If ok1_t2 = 0 Then
                                            ' Column 3 must be another of the 20 row's candidates,
                                            ' not the one the 24 row matched (vEl19_t2).
                                            If Not vQl15_t1 = vEl19_t2 Then
                                                Select Case vQl15_t1
                                                    Case vQl19_t1, vN19_t1, vQl19Z_t1 : ok1_t2 = 1
                                                End Select
                                            End If
                                        End If

                                        If ok1_t2 = 1 Then
                                            ' Column 3 must also differ from both of the 24 row's
                                            ' columns 2 and 3, and columns 1, 2, 6 and 7 must make
                                            ' f2.fAdvantage_loss return False.
                                            If Not vQl15_t1 = vQl24_t2 And Not vQl15_t1 = vQm12_t2 And Not f2.fAdvantage_loss(vKz15_t1) And Not f2.fAdvantage_loss(vN15_t1) And Not f2.fAdvantage_loss(vEm12_t1) And Not f2.fAdvantage_loss(vQm12Z_t1) Then
                                                ' The first 15 row's key (the 24 row's column 0 or
                                                ' 1) is saved in vPos2_1; it is the value returned
                                                ' on success and is passed to f2.fNotToLoseAdvantage
                                                ' at the last level.
                                                vPos2_1 = vPos1_1
                                                For _t4 = 0 To vNumPozicIgrok15 - 1
                                                    vPos1_1 = vPozicIgrok15(_t4, 0)
                                                    Select Case vPos1_1
                                                        Case vKz15_t1, vN15_t1
                                                            vQl15_t2 = vPozicIgrok15(_t4, 3) : vKz15_t2 = vPozicIgrok15(_t4, 1) : vN15_t2 = vPozicIgrok15(_t4, 2)
                                                            vEm12_t2 = vPozicIgrok15(_t4, 6) : vQm12Z_t2 = vPozicIgrok15(_t4, 7) : vPos1_1Z_t2 = vPozicIgrok15(_t4, 0) : vKz15Z_t2 = vPozicIgrok15(_t4, 8)
                                                            ok1_t2 = 0
                                                            If ok1_t2 = 0 Then
                                                                Select Case vQl15_t2
                                                                    ' The second 15 row must carry in column 3 the 24
                                                                    ' row column that did not match (vKz19_t2), so the
                                                                    ' two 15 rows between them cover both of that row's
                                                                    ' columns 2 and 3.
                                                                    Case vKz19_t2 : ok1_t2 = 1
                                                                End Select
                                                            End If
                                                            ' With the same precedence, Igrok "0" always passes,
                                                            ' and Igrok "+" needs column 8 of either 15 row to
                                                            ' be 1.
                                                            If ok1_t2 = 1 And (Igrok = "0" Or Igrok = "+" And (vKz15Z_t1 = 1 Or vKz15Z_t2 = 1)) Then
                                                                If Not f2.fAdvantage_loss(vKz15_t2) And Not f2.fAdvantage_loss(vN15_t2) And Not f2.fAdvantage_loss(vEm12_t2) And Not f2.fAdvantage_loss(vQm12Z_t2) Then
                                                                    ' vPos3_1 keeps the second 15 row's key; the result
                                                                    ' written below comes from vPos2_1 instead.
                                                                    vPos3_1 = vPos1_1
                                                                    For _t5 = 0 To vNumPozicIgrok24 - 1
                                                                        vPos1_1 = vPozicIgrok24(_t5, 0)
                                                                        Select Case vPos1_1
                                                                            Case vKz15_t2, vN15_t2
                                                                                ' These locals differ from the _t2 ones, so the
                                                                                ' first 24 row's values survive. Here column 1 is
                                                                                ' the first argument to f2.fNotToLoseAdvantage and
                                                                                ' column 2 the second.
                                                                                vQl24 = vPozicIgrok24(_t5, 1) : vN24 = vPozicIgrok24(_t5, 4) : vQl24Z = vPozicIgrok24(_t5, 5) : vEm24 = vPozicIgrok24(_t5, 2) : vKz24 = vPozicIgrok24(_t5, 3) : vPos1_2Z = 0
                                                                                If vPos1_2Z = 0 Then
                                                                                    ' The final 24 row must hold the first 15 row's
                                                                                    ' column 3 in its column 2 or 3, which ties the
                                                                                    ' chain back to that row.
                                                                                    Select Case vQl15_t1
                                                                                        Case vEm24, vKz24 : vPos1_2Z = 1
                                                                                    End Select
                                                                                End If
                                                                                If vPos1_2Z = 1 Then
                                                                                    ' Column 1 is passed with vPos2_1 as the third
                                                                                    ' argument, and columns 4 and 5 with -1, all against
                                                                                    ' column 2; this row's own key must make
                                                                                    ' f2.fAdvantage_loss return False.
                                                                                    If f2.fNotToLoseAdvantage(vQl24, vEm24, vPos2_1, 2) And f2.fNotToLoseAdvantage(vN24, vEm24, -1, 2) And f2.fNotToLoseAdvantage(vQl24Z, vEm24, -1, 2) And Not f2.fAdvantage_loss(vPos1_1) Then
                                                                                        ' Success returns the first 15 row's key, not the
                                                                                        ' final 24 row's key, and Exit Sub leaves all five
                                                                                        ' loops.
                                                                                        vPozicIgrok = vPos2_1 : vFlag3 = 1 : Exit Sub
                                                                                    End If
                                                                                End If

                                                                        End Select
                                                                    Next
                                                                End If
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    End If
                Next
            Next

        End If

        '****************************Потреби_Новый*************************************
        '******************************************************************************

        If n = 1 Then
            ' This branch mirrors the n = 2 search over the Protivnik tables, with the same column
            ' roles and matching order; only the f2 tests and the side string differ.
            For _t1 = 0 To vNumPozicProtivnik20 - 1
                vEl19_t1 = vPozicProtivnik20(_t1, 0) : vKz19_t1 = vPozicProtivnik20(_t1, 1) : vQl19_t1 = vPozicProtivnik20(_t1, 3) : vN19_t1 = vPozicProtivnik20(_t1, 4) : vQl19Z_t1 = vPozicProtivnik20(_t1, 5)
                For _t2 = 0 To vNumPozicProtivnik24 - 1
                    vEl24_t2 = vPozicProtivnik24(_t2, 0) : vKz24_t2 = vPozicProtivnik24(_t2, 1) : vN24_t2 = vPozicProtivnik24(_t2, 4) : vQl24Z_t2 = vPozicProtivnik24(_t2, 5)
                    vQl24_t2 = vPozicProtivnik24(_t2, 2) : vQm12_t2 = vPozicProtivnik24(_t2, 3)
                    ok1_t2 = 0
                    If ok1_t2 = 0 Then ' EL24 или Kz24=  Ql19 или N19=Ql19Z
                        Select Case vQl24_t2
                            Case vQl19_t1, vN19_t1, vQl19Z_t1 : ok1_t2 = 1 : vEl19_t2 = vQl24_t2 : vKz19_t2 = vQm12_t2
                        End Select
                    End If
                    If ok1_t2 = 0 Then
                        Select Case vQm12_t2
                            Case vQl19_t1, vN19_t1, vQl19Z_t1 : ok1_t2 = 1 : vEl19_t2 = vQm12_t2 : vKz19_t2 = vQl24_t2
                        End Select
                    End If
                    If ok1_t2 = 1 Then
                        ' Where n = 2 requires Not fAdvantage_loss or a True fNotToLoseAdvantage,
                        ' this side requires Not fAdvantage_prize_4Z or a False fAdvantage_prize,
                        ' with the same arguments.
                        If Not f2.fAdvantage_prize_4Z(vEl24_t2) And Not f2.fAdvantage_prize_4Z(vKz24_t2) And Not f2.fAdvantage_prize(vN24_t2, vQl24_t2, -1, 2) And _
                        Not f2.fAdvantage_prize(vQl24Z_t2, vQl24_t2, -1, 2) Then
                            For _t3 = 0 To vNumPozicProtivnik15 - 1
                                vPos1_1 = vPozicProtivnik15(_t3, 0)
                                Select Case vPos1_1
                                    Case vEl24_t2, vKz24_t2
                                        vQl15_t1 = vPozicProtivnik15(_t3, 3) : vKz15_t1 = vPozicProtivnik15(_t3, 1) : vN15_t1 = vPozicProtivnik15(_t3, 2)
                                        vEm12_t1 = vPozicProtivnik15(_t3, 6) : vQm12Z_t1 = vPozicProtivnik15(_t3, 7) : vPos1_1Z_t1 = vPozicProtivnik15(_t3, 0) : vKz15Z_t1 = vPozicProtivnik15(_t3, 8)
                                        ok1_t2 = 0
                                        If ok1_t2 = 0 Then
                                            If Not vQl15_t1 = vEl19_t2 Then
                                                Select Case vQl15_t1
                                                    Case vQl19_t1, vN19_t1, vQl19Z_t1 : ok1_t2 = 1
                                                End Select
                                            End If
                                        End If

                                        If ok1_t2 = 1 Then
                                            If Not vQl15_t1 = vQl24_t2 And Not vQl15_t1 = vQm12_t2 And Not f2.fAdvantage_prize_4Z(vKz15_t1) And Not f2.fAdvantage_prize_4Z(vN15_t1) And Not f2.fAdvantage_prize_4Z(vEm12_t1) And Not f2.fAdvantage_prize_4Z(vQm12Z_t1) Then
                                                vPos2_1 = vPos1_1
                                                For _t4 = 0 To vNumPozicProtivnik15 - 1
                                                    vPos1_1 = vPozicProtivnik15(_t4, 0)
                                                    Select Case vPos1_1
                                                        Case vKz15_t1, vN15_t1
                                                            vQl15_t2 = vPozicProtivnik15(_t4, 3) : vKz15_t2 = vPozicProtivnik15(_t4, 1) : vN15_t2 = vPozicProtivnik15(_t4, 2)
                                                            vEm12_t2 = vPozicProtivnik15(_t4, 6) : vQm12Z_t2 = vPozicProtivnik15(_t4, 7) : vPos1_1Z_t2 = vPozicProtivnik15(_t4, 0) : vKz15Z_t2 = vPozicProtivnik15(_t4, 8)
                                                            ok1_t2 = 0
                                                            If ok1_t2 = 0 Then
                                                                Select Case vQl15_t2
                                                                    Case vKz19_t2 : ok1_t2 = 1
                                                                End Select
                                                            End If
                                                            ' The side rule reads Protivnik instead of Igrok,
                                                            ' with the same precedence: "0" passes, and "+"
                                                            ' needs column 8 of either 15 row to be 1.
                                                            If ok1_t2 = 1 And (Protivnik = "0" Or Protivnik = "+" And (vKz15Z_t1 = 1 Or vKz15Z_t2 = 1)) Then
                                                                If Not f2.fAdvantage_prize_4Z(vKz15_t2) And Not f2.fAdvantage_prize_4Z(vN15_t2) And Not f2.fAdvantage_prize_4Z(vEm12_t2) And Not f2.fAdvantage_prize_4Z(vQm12Z_t2) Then
                                                                    vPos3_1 = vPos1_1
                                                                    For _t5 = 0 To vNumPozicProtivnik24 - 1
                                                                        vPos1_1 = vPozicProtivnik24(_t5, 0)
                                                                        Select Case vPos1_1
                                                                            Case vKz15_t2, vN15_t2
                                                                                vQl24 = vPozicProtivnik24(_t5, 1) : vN24 = vPozicProtivnik24(_t5, 4) : vQl24Z = vPozicProtivnik24(_t5, 5) : vEm24 = vPozicProtivnik24(_t5, 2) : vKz24 = vPozicProtivnik24(_t5, 3) : vPos1_2Z = 0
                                                                                If vPos1_2Z = 0 Then
                                                                                    Select Case vQl15_t1
                                                                                        Case vEm24, vKz24 : vPos1_2Z = 1
                                                                                    End Select
                                                                                End If
                                                                                If vPos1_2Z = 1 Then
                                                                                    ' Column 1 is passed to f2.fAdvantage_prize with
                                                                                    ' vPos2_1 as the third argument, and columns 4 and 5
                                                                                    ' with -1, all against column 2; this row's own key
                                                                                    ' must make f2.fAdvantage_prize_4Z return False.
                                                                                    If Not f2.fAdvantage_prize(vQl24, vEm24, vPos2_1, 2) And Not f2.fAdvantage_prize(vN24, vEm24, -1, 2) And Not f2.fAdvantage_prize(vQl24Z, vEm24, -1, 2) And Not f2.fAdvantage_prize_4Z(vPos1_1) Then
                                                                                        ' The Protivnik search still writes its result into
                                                                                        ' vPozicIgrok and vFlag3, the same fields the n = 2
                                                                                        ' search uses.
                                                                                        vPozicIgrok = vPos2_1 : vFlag3 = 1 : Exit Sub
                                                                                    End If
                                                                                End If

                                                                        End Select
                                                                    Next
                                                                End If
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    End If
                Next
            Next
        End If

    End Sub
End Class
