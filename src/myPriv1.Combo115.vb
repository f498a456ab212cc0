' Searches integer tables in myGlobalData for a value to store in myGlobalData.vPozicIgrok. It
' uses the Igrok tables when n is 2 and the Protivnik tables when n is 1, and any other n does
' nothing. A candidate vGr11 comes from column 0 of a 20-table row. It must then appear in a
' 13-table row, then in a 27-table row that links to a second 27-table row, and one of the
' 13-table row's other entries must head a suitable 24-table row; each stage is filtered by calls
' on myGlobalData.f2. The first candidate that passes every stage is written out, vFlag3 is set to
' 1 and the method returns at once, so table row order decides the winner. If nothing passes,
' neither vPozicIgrok nor vFlag3 is touched.
Partial Public Class myPriv1

    ''' <summary>
    ''' All working variables are declared once and shared by every loop iteration, so a value from
    ''' an earlier row stays until it is overwritten. The code reassigns each value before reading
    ''' it for a new candidate.
    ''' </summary>
    Private Sub fCombo115(ByVal n As Integer)

        'pentares i polnye ris
        Dim vGr11, vGr13, vGr24, vGr25, vGr27 As Integer
        Dim vFlagGr11 As Integer
        ' In VB.NET one As clause types every name in its list, so all of these are Integer.
        Dim vP13_1, vP25_2, vP25_5, vP24_2, vP24_5 As Integer
        Dim vGr9, vP9_1, vGr9_p1, vP9_2, vGr9_p2 As Integer
        Dim vGr9_sp, vP9_p, vGr9_psp, vP9_psp, vGr9_psp2 As Integer
        Dim vFlagGr9, vP9 As Integer
        ' vP8_2 holds two meanings in turn: first column 1 of a 24-table row, then, after the last
        ' flag chain, the unmatched entry of the second 27-table row.
        Dim vGr8, vP8_2, vP8_5, vP8_6, vGr8_2, vGr8_3, vP8_3_gr8 As Integer
        Dim vFlag_gr13, vP8, vP8_5_ As Integer
        Dim vFlagGr8, vP8_ As Integer

        ' This branch reads only the Igrok tables and tests with fAdvantage_loss. Each For runs
        ' from 0 to its count minus 1, so a count of 0 skips that loop, and a count above the
        ' array's row count raises IndexOutOfRangeException.
        If n = 2 Then
            '2.	пять и засада

            'vGr11, vGr13, vGr25, vGr24
            'vGr11 - предпоследняя цель в своей позиции (13) или в позиции {27,2}
            'vGr13 - предпоследняя цель в другой позиции (25)
            'vGr24 - предпоследняя целью в позиции 23
            For k11 = 0 To myGlobalData.vNumPozicIgrok20 - 1
                ' Column 0 is the candidate that may end up in vPozicIgrok, and column 1 is the
                ' partner passed with it to fPosRoundPos.
                vGr11 = myGlobalData.vPozicIgrok20(k11, 0)
                vP13_1 = myGlobalData.vPozicIgrok20(k11, 1)
                ' vP25_2, vGr24 and vP24_2 are replaced from the matching 13-table row before any
                ' of them is read.
                vP25_2 = myGlobalData.vPozicIgrok20(k11, 3)
                vGr24 = myGlobalData.vPozicIgrok20(k11, 4)
                vP24_2 = myGlobalData.vPozicIgrok20(k11, 5)

                ' VB's And does not short-circuit, so fAdvantage_loss runs even when fPosRoundPos
                ' returns False. The row goes on only if the pair passes fPosRoundPos and vP13_1
                ' fails fAdvantage_loss.
                If myGlobalData.f2.fPosRoundPos(vGr11, vP13_1) And Not myGlobalData.f2.fAdvantage_loss(vP13_1) Then

                    'tihoe otstuplenie
                    For k13 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                        vGr13 = myGlobalData.vPozicIgrok13(k13, 0)

                        ' The row qualifies when vGr11 equals any of its columns 0, 3, 4 or 5.
                        ' These four entries form a group, and the chain below finds which of them
                        ' the candidate is.
                        If vGr11 = vGr13 Or vGr11 = myGlobalData.vPozicIgrok13(k13, 3) Or vGr11 = myGlobalData.vPozicIgrok13(k13, 4) _
                        Or vGr11 = myGlobalData.vPozicIgrok13(k13, 5) Then

                            ' Column 0 is read again and columns 3, 4 and 5 are loaded into the
                            ' names the role chain uses.
                            vGr13 = myGlobalData.vPozicIgrok13(k13, 0)
                            vP25_2 = myGlobalData.vPozicIgrok13(k13, 3)
                            vGr24 = myGlobalData.vPozicIgrok13(k13, 4)
                            vP24_2 = myGlobalData.vPozicIgrok13(k13, 5)

                            ' Columns 8 and 9 are used only to reject: if either passes
                            ' fAdvantage_loss, the row is dropped.
                            vP24_5 = myGlobalData.vPozicIgrok13(k13, 8)
                            vP25_5 = myGlobalData.vPozicIgrok13(k13, 9)

                            If Not myGlobalData.f2.fAdvantage_loss(vP24_5) And Not myGlobalData.f2.fAdvantage_loss(vP25_5) Then

                                'словия введения по позициям
                                vFlagGr11 = 0
                                ' The four tests run in column order, and vFlagGr11 stops the
                                ' chain at the first hit, so if vGr11 appears twice in the row the
                                ' earlier column decides. Whatever the hit, vGr25, vGr27 and vGr24
                                ' end up holding the three other entries in column order. For a
                                ' row 10, 20, 30, 40 with vGr11 = 30, the third test gives vGr25 =
                                ' 10, vGr27 = 20, vGr24 = 40.
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vGr13 Then
                                        vGr25 = vP25_2
                                        ' vGr27 must take the old vGr24 (column 4) before the next
                                        ' line overwrites vGr24 with column 5; swapping these two
                                        ' lines would lose column 4.
                                        vGr27 = vGr24
                                        vGr24 = vP24_2
                                        vFlagGr11 = 1

                                    End If
                                End If
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vP25_2 Then
                                        vGr25 = vGr13
                                        ' As in the first case, column 4 is saved into vGr27
                                        ' before vGr24 is replaced.
                                        vGr27 = vGr24
                                        vGr24 = vP24_2
                                        vFlagGr11 = 1

                                    End If
                                End If
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vGr24 Then
                                        ' Here the candidate is column 4 itself, so it drops out
                                        ' and columns 0, 3 and 5 fill the three names.
                                        vGr25 = vGr13
                                        vGr27 = vP25_2
                                        vGr24 = vP24_2
                                        vFlagGr11 = 1

                                    End If
                                End If
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vP24_2 Then
                                        vGr25 = vGr13
                                        vGr27 = vP25_2
                                        ' The candidate is column 5, so vGr24 keeps column 4 and
                                        ' no shift is needed.
                                        vGr24 = vGr24
                                        vFlagGr11 = 1

                                    End If
                                End If

                                'удаление из сопровождения с прорывом группы {27, 2}
                                If vFlagGr11 = 1 Then

                                    If vGr11 = vGr11 Then

                                        ' The 13-table row was chosen only when vGr11 matched one
                                        ' of its four columns, so vFlagGr11 is 1 on every path
                                        ' that gets here. This loop finds 27-table rows whose
                                        ' column 0 equals the candidate.
                                        For k9 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                            'vGr9 - сопространение
                                            vGr9 = myGlobalData.vPozicIgrok27(k9, 0)

                                            If vGr9 = vGr11 Then

                                                vGr9 = myGlobalData.vPozicIgrok27(k9, 0)
                                                ' vP9_1 and vGr9_p1 are the two entries the second
                                                ' scan looks for in column 0. vP9_2 and vGr9_p2 form
                                                ' the pair that a second row and the 24-table row
                                                ' must not repeat.
                                                vP9_1 = myGlobalData.vPozicIgrok27(k9, 1)
                                                vGr9_p1 = myGlobalData.vPozicIgrok27(k9, 2)
                                                vP9_2 = myGlobalData.vPozicIgrok27(k9, 3)
                                                vGr9_p2 = myGlobalData.vPozicIgrok27(k9, 4)

                                                If vGr11 = vGr11 Then

                                                    'проверка 2-ой позиции
                                                    For k9_2 = 0 To myGlobalData.vNumPozicIgrok27 - 1

                                                        vGr9_sp = myGlobalData.vPozicIgrok27(k9_2, 0)

                                                        ' The second row must start with one of the two
                                                        ' neighbours taken from the first row's columns 1
                                                        ' and 2.
                                                        If vGr9_sp = vP9_1 Or vGr9_sp = vGr9_p1 Then

                                                            vGr9_sp = myGlobalData.vPozicIgrok27(k9_2, 0)
                                                            ' Columns 1 and 2 of the second row are later paired
                                                            ' with group entries. Columns 3 and 4 become a
                                                            ' second forbidden pair for the 24-table stage.
                                                            vP9_p = myGlobalData.vPozicIgrok27(k9_2, 1)
                                                            vGr9_psp = myGlobalData.vPozicIgrok27(k9_2, 2)
                                                            vP9_psp = myGlobalData.vPozicIgrok27(k9_2, 3)
                                                            vGr9_psp2 = myGlobalData.vPozicIgrok27(k9_2, 4)

                                                            ' The empty Then makes this a rejection test: the
                                                            ' second row goes on only if its columns 3 and 4 are
                                                            ' not the first row's columns 3 and 4 in either
                                                            ' order. With a first pair 4, 9, a second pair 9, 4
                                                            ' is rejected and 4, 8 goes on.
                                                            If (vP9_psp = vP9_2 And vGr9_psp2 = vGr9_p2) Or (vP9_psp = vGr9_p2 And vGr9_psp2 = vP9_2) Then
                                                            Else
                                                                If True Then
                                                                    ' vP9 gets the neighbour that the second row did not
                                                                    ' match. The test above already required column 0 to
                                                                    ' equal one neighbour, so one branch always hits and
                                                                    ' vFlagGr9 is 1 below. If both neighbours are equal,
                                                                    ' the first test wins.
                                                                    vFlagGr9 = 0
                                                                    If vFlagGr9 = 0 Then
                                                                        If vGr9_sp = vP9_1 Then
                                                                            vP9 = vGr9_p1
                                                                            vFlagGr9 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlagGr9 = 0 Then
                                                                        If vGr9_sp = vGr9_p1 Then
                                                                            vP9 = vP9_1
                                                                            vFlagGr9 = 1
                                                                        End If
                                                                    End If

                                                                    If vFlagGr9 = 1 Then
                                                                        If True Then
                                                                            ' Scans the 24-table for rows whose column 0 is one
                                                                            ' of the three group entries other than the
                                                                            ' candidate.
                                                                            For k8 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                                vGr8 = myGlobalData.vPozicIgrok24(k8, 0)
                                                                                If vGr8 = vGr25 Or vGr8 = vGr27 Or vGr8 = vGr24 Then

                                                                                    vP8_2 = myGlobalData.vPozicIgrok24(k8, 1)
                                                                                    vP8_5 = myGlobalData.vPozicIgrok24(k8, 4)
                                                                                    vP8_6 = myGlobalData.vPozicIgrok24(k8, 5)
                                                                                    vGr8_2 = myGlobalData.vPozicIgrok24(k8, 2)
                                                                                    vGr8_3 = myGlobalData.vPozicIgrok24(k8, 3)
                                                                                    ' vP8_3_gr8 is column 0 again, so it equals vGr8; it
                                                                                    ' is checked on its own further down.
                                                                                    vP8_3_gr8 = myGlobalData.vPozicIgrok24(k8, 0)
                                                                                    ' The empty Then drops the row when its columns 2
                                                                                    ' and 3, in either order, repeat the first 27-table
                                                                                    ' row's pair or the second row's pair. Only rows
                                                                                    ' with a new pair go on.
                                                                                    If (vGr8_2 = vP9_2 And vGr8_3 = vGr9_p2) Or (vGr8_2 = vGr9_p2 And vGr8_3 = vP9_2) Or (vGr8_2 = vP9_psp And vGr8_3 = vGr9_psp2) Or (vGr8_2 = vGr9_psp2 And vGr8_3 = vP9_psp) Or (vGr8_2 = vP9_psp And vGr8_3 = vGr9_psp2) Or (vGr8_2 = vGr9_psp2 And vGr8_3 = vP9_psp) Then
                                                                                    Else
                                                                                        ' Columns 1, 4 and 5 must all fail fAdvantage_loss.
                                                                                        ' With non-short-circuit And, all three calls run
                                                                                        ' every time.
                                                                                        If Not myGlobalData.f2.fAdvantage_loss(vP8_2) And Not myGlobalData.f2.fAdvantage_loss(vP8_5) And Not myGlobalData.f2.fAdvantage_loss(vP8_6) Then

                                                                                            vFlag_gr13 = 0

                                                                                            ' Uses the same pattern as the role chain: vP8 and
                                                                                            ' vP8_5_ get the two group entries other than vGr8,
                                                                                            ' in the order vGr25, vGr27, vGr24. With vGr25 = 10,
                                                                                            ' vGr27 = 20, vGr24 = 40 and vGr8 = 20, vP8 = 10 and
                                                                                            ' vP8_5_ = 40.
                                                                                            If vFlag_gr13 = 0 Then
                                                                                                If vGr8 = vGr25 Then
                                                                                                    vP8 = vGr27
                                                                                                    vP8_5_ = vGr24
                                                                                                    vFlag_gr13 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag_gr13 = 0 Then
                                                                                                If vGr8 = vGr27 Then
                                                                                                    vP8 = vGr25
                                                                                                    vP8_5_ = vGr24
                                                                                                    vFlag_gr13 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag_gr13 = 0 Then
                                                                                                If vGr8 = vGr24 Then
                                                                                                    vP8 = vGr25
                                                                                                    vP8_5_ = vGr27
                                                                                                    vFlag_gr13 = 1
                                                                                                End If
                                                                                            End If

                                                                                            ' vGr8 was accepted only if it equalled one of the
                                                                                            ' three values, so vFlag_gr13 is 1 for every row
                                                                                            ' that reaches this point.
                                                                                            If vFlag_gr13 = 1 Then
                                                                                                ' Column 0 goes through the same rejection test as
                                                                                                ' the row's other entries.
                                                                                                If Not myGlobalData.f2.fAdvantage_loss(vP8_3_gr8) Then

                                                                                                    vFlagGr8 = 0
                                                                                                    ' Links the second 27-table row to the two leftover
                                                                                                    ' group entries; the first of four tests where vP9_p
                                                                                                    ' or vGr9_psp equals vP8 or vP8_5_ wins. vP8_ takes
                                                                                                    ' the unmatched group entry and vP8_2 takes the
                                                                                                    ' unmatched second-row entry. For vP8 = 5, vP8_5_ =
                                                                                                    ' 7, vP9_p = 7, vGr9_psp = 3, the second test hits,
                                                                                                    ' giving vP8_ = 5 and vP8_2 = 3.
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vP9_p = vP8 Then
                                                                                                            vP8_ = vP8_5_
                                                                                                            vP8_2 = vGr9_psp
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vP9_p = vP8_5_ Then
                                                                                                            vP8_ = vP8
                                                                                                            vP8_2 = vGr9_psp
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vGr9_psp = vP8 Then
                                                                                                            vP8_ = vP8_5_
                                                                                                            vP8_2 = vP9_p
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vGr9_psp = vP8_5_ Then
                                                                                                            vP8_ = vP8
                                                                                                            vP8_2 = vP9_p
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' If none of the four tests matched, vFlagGr8 stays
                                                                                                    ' 0 and this 24-table row is skipped for the next
                                                                                                    ' one.
                                                                                                    If vFlagGr8 = 1 Then

                                                                                                        ' Both leftover entries must fail fAdvantage_loss
                                                                                                        ' before the final checks.
                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(vP8_) And Not myGlobalData.f2.fAdvantage_loss(vP8_2) Then

                                                                                                            ' VB's And binds tighter than Or, so the bracket
                                                                                                            ' reads: Igrok is "+" and
                                                                                                            ' fCheck_DangerousCagesAtDagger is False, or Igrok
                                                                                                            ' is "0". Any other Igrok value rejects every
                                                                                                            ' candidate. None of these operators short-circuit,
                                                                                                            ' so fCheck_DangerousCagesAtDagger runs even when
                                                                                                            ' Igrok is "0".
                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(vGr11, n) _
                                                                                                            And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vGr11) _
                                                                                                                Or myGlobalData.Igrok = "0") Then

                                                                                                                ' The first candidate that passes is stored and
                                                                                                                ' vFlag3 is set. Exit Sub then leaves every open
                                                                                                                ' loop, so later rows are never examined.
                                                                                                                myGlobalData.vPozicIgrok = vGr11
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub

                                                                                                            End If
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

                                                        End If

                                                    Next

                                                End If

                                            End If

                                        Next

                                    End If

                                End If

                            End If

                        End If

                    Next

                End If

            Next

        End If

        ' This branch repeats the same stages over the Protivnik tables, using fAdvantage_prize_4Z
        ' wherever the other branch uses fAdvantage_loss. n cannot be both 2 and 1, so at most one
        ' branch runs per call.
        If n = 1 Then
            '3.	пять и засада

            'vGr11, vGr13, vGr25, vGr24
            'vGr11 - предпоследняя цель в своей позиции (13) или в позиции {27,2}
            'vGr13 - предпоследняя цель в другой позиции (25)
            'vGr24 - предпоследняя целью в позиции 23
            For k11 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ' Candidates come from column 0 of vPozicProtivnik20, yet a winner is still
                ' written to vPozicIgrok.
                vGr11 = myGlobalData.vPozicProtivnik20(k11, 0)
                vP13_1 = myGlobalData.vPozicProtivnik20(k11, 1)
                vP25_2 = myGlobalData.vPozicProtivnik20(k11, 3)
                vGr24 = myGlobalData.vPozicProtivnik20(k11, 4)
                vP24_2 = myGlobalData.vPozicProtivnik20(k11, 5)

                ' This is the same gate as the other branch, with fAdvantage_prize_4Z: vP13_1 must
                ' fail it and the pair must pass fPosRoundPos. Both calls run whatever the first
                ' one returns.
                If myGlobalData.f2.fPosRoundPos(vGr11, vP13_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(vP13_1) Then

                    'tihoe otstuplenie
                    For k13 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        vGr13 = myGlobalData.vPozicProtivnik13(k13, 0)

                        ' vPozicProtivnik13 rows are matched on columns 0, 3, 4 and 5. The entries
                        ' loaded next are the ones the later stages read.
                        If vGr11 = vGr13 Or vGr11 = myGlobalData.vPozicProtivnik13(k13, 3) Or vGr11 = myGlobalData.vPozicProtivnik13(k13, 4) _
                        Or vGr11 = myGlobalData.vPozicProtivnik13(k13, 5) Then

                            vGr13 = myGlobalData.vPozicProtivnik13(k13, 0)
                            vP25_2 = myGlobalData.vPozicProtivnik13(k13, 3)
                            vGr24 = myGlobalData.vPozicProtivnik13(k13, 4)
                            vP24_2 = myGlobalData.vPozicProtivnik13(k13, 5)

                            vP24_5 = myGlobalData.vPozicProtivnik13(k13, 8)
                            vP25_5 = myGlobalData.vPozicProtivnik13(k13, 9)

                            ' A True result from fAdvantage_prize_4Z for column 8 or 9 drops the
                            ' row.
                            If Not myGlobalData.f2.fAdvantage_prize_4Z(vP24_5) And Not myGlobalData.f2.fAdvantage_prize_4Z(vP25_5) Then

                                'словия введения по позициям
                                vFlagGr11 = 0
                                ' The first matching column wins, and the other three entries go
                                ' to vGr25, vGr27 and vGr24 in column order. A row 7, 3, 9, 5 with
                                ' vGr11 = 7 gives vGr25 = 3, vGr27 = 9, vGr24 = 5.
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vGr13 Then
                                        vGr25 = vP25_2
                                        ' Column 4 is copied out here before the following line
                                        ' overwrites vGr24.
                                        vGr27 = vGr24
                                        vGr24 = vP24_2
                                        vFlagGr11 = 1

                                    End If
                                End If
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vP25_2 Then
                                        vGr25 = vGr13
                                        vGr27 = vGr24
                                        vGr24 = vP24_2
                                        vFlagGr11 = 1

                                    End If
                                End If
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vGr24 Then
                                        ' The candidate is column 4, so columns 0, 3 and 5 go to
                                        ' vGr25, vGr27 and vGr24.
                                        vGr25 = vGr13
                                        vGr27 = vP25_2
                                        vGr24 = vP24_2
                                        vFlagGr11 = 1

                                    End If
                                End If
                                If vFlagGr11 = 0 Then
                                    If vGr11 = vP24_2 Then
                                        vGr25 = vGr13
                                        vGr27 = vP25_2
                                        vGr24 = vGr24
                                        vFlagGr11 = 1

                                    End If
                                End If

                                'удаление из сопровождения с прорывом группы {27, 2}
                                If vFlagGr11 = 1 Then

                                    If vGr11 = vGr11 Then

                                        ' The two-step link runs through vPozicProtivnik27: first
                                        ' rows headed by the candidate, then rows headed by their
                                        ' column 1 or 2.
                                        For k9 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                            'vGr9 - сопространение
                                            vGr9 = myGlobalData.vPozicProtivnik27(k9, 0)

                                            If vGr9 = vGr11 Then

                                                vGr9 = myGlobalData.vPozicProtivnik27(k9, 0)
                                                vP9_1 = myGlobalData.vPozicProtivnik27(k9, 1)
                                                vGr9_p1 = myGlobalData.vPozicProtivnik27(k9, 2)
                                                vP9_2 = myGlobalData.vPozicProtivnik27(k9, 3)
                                                vGr9_p2 = myGlobalData.vPozicProtivnik27(k9, 4)

                                                If vGr11 = vGr11 Then

                                                    'проверка 2-ой позиции
                                                    For k9_2 = 0 To myGlobalData.vNumPozicProtivnik27 - 1

                                                        vGr9_sp = myGlobalData.vPozicProtivnik27(k9_2, 0)

                                                        ' The second row must be headed by one of the two
                                                        ' neighbours, which later guarantees that vFlagGr9
                                                        ' ends at 1.
                                                        If vGr9_sp = vP9_1 Or vGr9_sp = vGr9_p1 Then

                                                            vGr9_sp = myGlobalData.vPozicProtivnik27(k9_2, 0)
                                                            vP9_p = myGlobalData.vPozicProtivnik27(k9_2, 1)
                                                            vGr9_psp = myGlobalData.vPozicProtivnik27(k9_2, 2)
                                                            vP9_psp = myGlobalData.vPozicProtivnik27(k9_2, 3)
                                                            vGr9_psp2 = myGlobalData.vPozicProtivnik27(k9_2, 4)

                                                            ' The second row is kept only if its columns 3 and 4
                                                            ' differ, as an unordered pair, from the first
                                                            ' row's; 6, 2 against 2, 6 is rejected.
                                                            If (vP9_psp = vP9_2 And vGr9_psp2 = vGr9_p2) Or (vP9_psp = vGr9_p2 And vGr9_psp2 = vP9_2) Then
                                                            Else
                                                                If True Then
                                                                    vFlagGr9 = 0
                                                                    If vFlagGr9 = 0 Then
                                                                        ' If both neighbours hold the same value, this first
                                                                        ' test takes the row and vP9 gets the second
                                                                        ' neighbour.
                                                                        If vGr9_sp = vP9_1 Then
                                                                            vP9 = vGr9_p1
                                                                            vFlagGr9 = 1
                                                                        End If
                                                                    End If
                                                                    If vFlagGr9 = 0 Then
                                                                        If vGr9_sp = vGr9_p1 Then
                                                                            vP9 = vP9_1
                                                                            vFlagGr9 = 1
                                                                        End If
                                                                    End If

                                                                    If vFlagGr9 = 1 Then
                                                                        If True Then
                                                                            ' vPozicProtivnik24 rows are chosen when column 0 is
                                                                            ' one of the three leftover group entries.
                                                                            For k8 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                vGr8 = myGlobalData.vPozicProtivnik24(k8, 0)
                                                                                If vGr8 = vGr25 Or vGr8 = vGr27 Or vGr8 = vGr24 Then

                                                                                    vP8_2 = myGlobalData.vPozicProtivnik24(k8, 1)
                                                                                    vP8_5 = myGlobalData.vPozicProtivnik24(k8, 4)
                                                                                    vP8_6 = myGlobalData.vPozicProtivnik24(k8, 5)
                                                                                    vGr8_2 = myGlobalData.vPozicProtivnik24(k8, 2)
                                                                                    vGr8_3 = myGlobalData.vPozicProtivnik24(k8, 3)
                                                                                    vP8_3_gr8 = myGlobalData.vPozicProtivnik24(k8, 0)
                                                                                    ' Drops rows whose columns 2 and 3 repeat either
                                                                                    ' earlier 27-table pair in either order.
                                                                                    If (vGr8_2 = vP9_2 And vGr8_3 = vGr9_p2) Or (vGr8_2 = vGr9_p2 And vGr8_3 = vP9_2) Or (vGr8_2 = vP9_psp And vGr8_3 = vGr9_psp2) Or (vGr8_2 = vGr9_psp2 And vGr8_3 = vP9_psp) Or (vGr8_2 = vP9_psp And vGr8_3 = vGr9_psp2) Or (vGr8_2 = vGr9_psp2 And vGr8_3 = vP9_psp) Then
                                                                                    Else
                                                                                        ' All three entries must fail fAdvantage_prize_4Z,
                                                                                        ' and every call is made.
                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vP8_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vP8_5) And Not myGlobalData.f2.fAdvantage_prize_4Z(vP8_6) Then

                                                                                            vFlag_gr13 = 0

                                                                                            ' With vGr25 = 3, vGr27 = 9, vGr24 = 5 and vGr8 = 5,
                                                                                            ' the third test gives vP8 = 3 and vP8_5_ = 9.
                                                                                            If vFlag_gr13 = 0 Then
                                                                                                If vGr8 = vGr25 Then
                                                                                                    vP8 = vGr27
                                                                                                    vP8_5_ = vGr24
                                                                                                    vFlag_gr13 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag_gr13 = 0 Then
                                                                                                If vGr8 = vGr27 Then
                                                                                                    vP8 = vGr25
                                                                                                    vP8_5_ = vGr24
                                                                                                    vFlag_gr13 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If vFlag_gr13 = 0 Then
                                                                                                If vGr8 = vGr24 Then
                                                                                                    vP8 = vGr25
                                                                                                    vP8_5_ = vGr27
                                                                                                    vFlag_gr13 = 1
                                                                                                End If
                                                                                            End If

                                                                                            If vFlag_gr13 = 1 Then
                                                                                                ' Column 0, equal to vGr8, is tested on its own
                                                                                                ' before the pairing step.
                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vP8_3_gr8) Then

                                                                                                    vFlagGr8 = 0
                                                                                                    ' The same four-way priority applies. For vP8 = 3,
                                                                                                    ' vP8_5_ = 9, vP9_p = 1, vGr9_psp = 3, the first two
                                                                                                    ' tests miss and the third hits, so vP8_ = 9 and
                                                                                                    ' vP8_2 = 1, replacing the 24-table column 1 it
                                                                                                    ' held.
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vP9_p = vP8 Then
                                                                                                            vP8_ = vP8_5_
                                                                                                            vP8_2 = vGr9_psp
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vP9_p = vP8_5_ Then
                                                                                                            vP8_ = vP8
                                                                                                            vP8_2 = vGr9_psp
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vGr9_psp = vP8 Then
                                                                                                            vP8_ = vP8_5_
                                                                                                            vP8_2 = vP9_p
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFlagGr8 = 0 Then
                                                                                                        If vGr9_psp = vP8_5_ Then
                                                                                                            vP8_ = vP8
                                                                                                            vP8_2 = vP9_p
                                                                                                            vFlagGr8 = 1
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' Without a pairing match the row is skipped, and
                                                                                                    ' the 24-table scan goes on to the next row.
                                                                                                    If vFlagGr8 = 1 Then

                                                                                                        ' Both leftover entries must fail
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vP8_) And Not myGlobalData.f2.fAdvantage_prize_4Z(vP8_2) Then

                                                                                                            ' Unlike the n = 2 branch, the candidate must pass
                                                                                                            ' fCourseIsResolved_2 for both n (here 1) and 2, as
                                                                                                            ' well as the same Igrok test.
                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(vGr11, n) _
                                                                                                            And myGlobalData.f2.fCourseIsResolved_2(vGr11, 2) _
                                                                                                            And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vGr11) _
                                                                                                                Or myGlobalData.Igrok = "0") Then

                                                                                                                ' The result goes to the same field as in the other
                                                                                                                ' branch. vFlag3 = 1 and Exit Sub end the whole
                                                                                                                ' search.
                                                                                                                myGlobalData.vPozicIgrok = vGr11
                                                                                                                vFlag3 = 1
                                                                                                                Exit Sub

                                                                                                            End If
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

                                                        End If

                                                    Next

                                                End If

                                            End If

                                        Next

                                    End If

                                End If

                            End If

                        End If

                    Next

                End If

            Next

        End If

    End Sub

End Class
