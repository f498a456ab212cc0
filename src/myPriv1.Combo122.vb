' Searches the position tables in myGlobalData for a chain of linked rows and, on the first chain
' that passes every test, stores one cell and sets vFlag3. Each 24-table row is joined through its
' column 0 to a 15-table row. That row's columns 1 and 2 join a second 15-table row, and that
' row's columns 1 and 2 join a 20-table row. With n = 2 the vPozicIgrok tables are searched and
' fAdvantage_loss rejects cells; with n = 1 the vPozicProtivnik tables are searched and
' fAdvantage_prize_4Z rejects cells. The tables and their counts must be filled before the call,
' and any other n leaves everything unchanged.
Partial Public Class myPriv1

    ''' <summary>
    ''' The method returns nothing; its result is the two writes made at a match, after which it
    ''' exits at once. So the first match in table order wins and later rows are never examined.
    ''' When nothing matches, neither myGlobalData.vPozicIgrok nor vFlag3 is touched, and both keep
    ''' whatever they held before the call.
    ''' </summary>
    Private Sub fCombo122(ByVal n As Integer)
        ' All of these are scratch Integers shared by both branches and all loop levels. i5 is
        ' reassigned by every nested scan and is the value the partner-selection blocks test, so
        ' nothing may overwrite it between a scan's key filter and those blocks.
        Dim i1, i2, i9, i5, i10, i6, i7, i12, i13, i14, i15, i16, i_d, i_b As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim t As Integer
        Dim t1 As Integer
        Dim v As Integer
        Dim v1 As Integer
        Dim i3 As Integer
        Dim i8 As Integer
        Dim i11 As Integer
        Dim i17 As Integer
        Dim i4 As Integer
        Dim j1 As Integer
        Dim j2 As Integer

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '  !                                                                                                         !
        '  !  #  #    #  ######        ######   #####   #         #    #####    ####   ######    #####   ####   #    # !
        '  !  #  #    #  #             #          #     #         #      #     #    #  #           #    #    #  ##   # !
        '  !  #  #    #  #####         #####      #     #         #      #     #       #####       #    #    #  # #  # !
        '  !  #  # ## #  #                 #      #     #         #      #     #  ###  #           #    #    #  #  # # !
        '  !   ## #  ##  ######    #     ####      #     ######    #      #      ####  ######      #     ####   #   ## !
        '  !                                                                                                         !
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If n = 2 Then
            ' The bound comes from vNumPozicIgrok24, not from the array's size, so only the first
            ' count rows are read. A count of 0 gives a loop from 0 to -1, which runs no times and
            ' leaves nothing set.
            Dim var_i1, var_i11 As Integer
            var_i11 = 0
            var_i1 = myGlobalData.vNumPozicIgrok24 - 1
            For j = var_i11 To var_i1
                ' Columns 1, 4 and 5 are the cells tested for loss. Columns 2 and 3 are kept as i3
                ' and i8 to exclude matching column-3 values deeper in the chain. Column 0, kept
                ' as i11, is the key into the 15-table and is also the value written out on
                ' success.
                t = myGlobalData.vPozicIgrok24(j, 1)
                v = myGlobalData.vPozicIgrok24(j, 4)
                v1 = myGlobalData.vPozicIgrok24(j, 5)
                i3 = myGlobalData.vPozicIgrok24(j, 2)
                i8 = myGlobalData.vPozicIgrok24(j, 3)
                i11 = myGlobalData.vPozicIgrok24(j, 0)
                ' VB's And does not short-circuit, so all three fAdvantage_loss calls run even
                ' after one has already returned True; the row is skipped if any of them does.
                ' CInt leaves these Integer values unchanged.
                If Not myGlobalData.f2.fAdvantage_loss(Cint(t)) And Not myGlobalData.f2.fAdvantage_loss(Cint(v)) And Not myGlobalData.f2.fAdvantage_loss(Cint(v1)) Then
                    Dim var_i2, var_i9 As Integer
                    var_i9 = 0
                    var_i2 = myGlobalData.vNumPozicIgrok15 - 1
                    For k = var_i9 To var_i2
                        i5 = myGlobalData.vPozicIgrok15(k, 0)
                        ' A Select Case with the single Case i11 is just an equality test: only
                        ' 15-table rows whose column 0 equals the current 24-row's key go on.
                        Select Case i5
                            Case i11
                                i1 = myGlobalData.vPozicIgrok15(k, 0)
                                i10 = myGlobalData.vPozicIgrok15(k, 1)
                                i13 = myGlobalData.vPozicIgrok15(k, 2)
                                i15 = myGlobalData.vPozicIgrok15(k, 6)
                                i_d = myGlobalData.vPozicIgrok15(k, 7)
                                i_b = myGlobalData.vPozicIgrok15(k, 3)
                                ' The first 15-row is accepted only when its column 3 differs from
                                ' both i3 and i8 and neither of its columns 6 and 7 is a losing
                                ' cell.
                                If Not i_b = i3 And Not i_b = i8 And Not myGlobalData.f2.fAdvantage_loss(Cint(i15)) And Not myGlobalData.f2.fAdvantage_loss(Cint(i_d)) Then
                                    Dim var_i3, var_i6 As Integer
                                    var_i6 = 0
                                    var_i3 = myGlobalData.vNumPozicIgrok15 - 1
                                    ' This second scan of the same 15-table looks for rows keyed
                                    ' by the first row's column 1 or column 2 value (i10 or i13).
                                    ' Every such row is tried, not only the first one found.
                                    For i = var_i6 To var_i3
                                        i5 = myGlobalData.vPozicIgrok15(i, 0)
                                        If i5 = i10 Or i5 = i13 Then
                                            i2 = myGlobalData.vPozicIgrok15(i, 0)
                                            i6 = myGlobalData.vPozicIgrok15(i, 1)
                                            i7 = myGlobalData.vPozicIgrok15(i, 2)
                                            i12 = myGlobalData.vPozicIgrok15(i, 6)
                                            i14 = myGlobalData.vPozicIgrok15(i, 7)
                                            i16 = myGlobalData.vPozicIgrok15(i, 3)
                                            ' Its column 3 must differ from i3, i8 and the first
                                            ' 15-row's column 3, so no two column-3 values along
                                            ' the chain are the same. Its columns 6 and 7 must
                                            ' also pass the loss test.
                                            If Not i16 = i3 And Not i16 = i8 And Not i16 = i_b And Not myGlobalData.f2.fAdvantage_loss(Cint(i12)) And Not myGlobalData.f2.fAdvantage_loss(Cint(i14)) Then
                                                ' The two blocks below pick the partner: i1 becomes
                                                ' whichever of i10 and i13 did not key this row. For
                                                ' example, with i10 = 7, i13 = 12 and a row key of
                                                ' 12, the first block fails and the second sets i1 =
                                                ' 7. If i10 equals i13, the first block wins and i1
                                                ' equals the key. Because the scan filter already
                                                ' required i5 to be i10 or i13, j1 is always 1 by
                                                ' the check below.
                                                j1 = 0

                                                If j1 = 0 Then
                                                    If i5 = i10 Then
                                                        i1 = i13
                                                        j1 = 1
                                                    End If
                                                End If

                                                If j1 = 0 Then
                                                    If i5 = i13 Then
                                                        i1 = i10
                                                        j1 = 1
                                                    End If
                                                End If

                                                If j1 = 1 Then
                                                    ' The partner cell i1 must not be losing before the
                                                    ' 20-table is consulted.
                                                    If Not myGlobalData.f2.fAdvantage_loss(Cint(i1)) Then
                                                        Dim var_i4, var_i17 As Integer
                                                        var_i17 = 0
                                                        var_i4 = myGlobalData.vNumPozicIgrok20 - 1
                                                        ' The third scan uses the second 15-row's columns 1
                                                        ' and 2 (i6 and i7) as keys into the 20-table, and
                                                        ' every matching row is tried.
                                                        For i17 = var_i17 To var_i4
                                                            i5 = myGlobalData.vPozicIgrok20(i17, 0)
                                                            If i5 = i6 Or i5 = i7 Then
                                                                ' i2, i12 and i14 are overwritten here with the
                                                                ' 20-row's columns 1, 4 and 5; the earlier values
                                                                ' from the 15-table scan are not read again at this
                                                                ' depth.
                                                                i9 = myGlobalData.vPozicIgrok20(i17, 0)
                                                                i2 = myGlobalData.vPozicIgrok20(i17, 1)
                                                                t1 = myGlobalData.vPozicIgrok20(i17, 3)
                                                                i12 = myGlobalData.vPozicIgrok20(i17, 4)
                                                                i14 = myGlobalData.vPozicIgrok20(i17, 5)
                                                                ' fPosRoundPos receives the 20-row's columns 0 and 1
                                                                ' as a pair, and column 1 must also pass the loss
                                                                ' test.
                                                                If myGlobalData.f2.fPosRoundPos(i9, i2) And Not myGlobalData.f2.fAdvantage_loss(Cint(i2)) Then
                                                                    ' The same partner rule applies as with j1: i4
                                                                    ' becomes whichever of i6 and i7 did not key the
                                                                    ' 20-row. For example, i6 = 3, i7 = 9 and a key of 3
                                                                    ' give i4 = 9.
                                                                    j2 = 0

                                                                    If j2 = 0 Then
                                                                        If i5 = i6 Then
                                                                            i4 = i7
                                                                            j2 = 1
                                                                        End If
                                                                    End If

                                                                    If j2 = 0 Then
                                                                        If i5 = i7 Then
                                                                            i4 = i6
                                                                            j2 = 1
                                                                        End If
                                                                    End If

                                                                    If j2 = 1 Then
                                                                        If Not myGlobalData.f2.fAdvantage_loss(Cint(i4)) Then
                                                                            ' And binds tighter than Or. The test therefore
                                                                            ' needs fCourseIsResolved_2(i11, n) together with
                                                                            ' either Igrok = "+" and no danger from
                                                                            ' fCheck_DangerousCagesAtDagger(i11), or Igrok =
                                                                            ' "0". Any other Igrok value fails, and the scan
                                                                            ' moves on to the next candidate.
                                                                            If myGlobalData.f2.fCourseIsResolved_2(i11, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i11) Or myGlobalData.Igrok = "0") Then
                                                                                ' On success the 24-row's key i11 is stored, not any
                                                                                ' cell found deeper in the chain.
                                                                                myGlobalData.vPozicIgrok = i11
                                                                                vFlag3 = 1
                                                                                Exit Sub
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next i17
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next i
                                End If
                        End Select
                    Next k
                End If
            Next j
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '  !                                                                                                        !
        '  !   #  #    #  ######        ######   #####   #         #####   ####   #####    ####   #####    #####   !
        '  !   #  #    #  #             #          #     #         #      #    #  #    #  #    #  #    #     #     !
        '  !   #  #    #  #####         #####      #     #         #      #    #  #    #  #    #  #    #     #     !
        '  !   #  # ## #  #                 #      #     #         #      #    #  #####   #    #  #####      #     !
        '  !    ## #  ##  ######    #     ####      #     ######    #      ####   #   #    ####   #          #     !
        '  !                                                                                                        !
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If n = 1 Then

            ' The n = 1 branch repeats the same chain over the vPozicProtivnik tables with
            ' identical column roles, using fAdvantage_prize_4Z as the reject test in place of
            ' fAdvantage_loss.
            Dim var_i1, var_i11 As Integer
            var_i11 = 0
            var_i1 = myGlobalData.vNumPozicProtivnik24 - 1
            For j = var_i11 To var_i1
                t = myGlobalData.vPozicProtivnik24(j, 1)
                v = myGlobalData.vPozicProtivnik24(j, 4)
                v1 = myGlobalData.vPozicProtivnik24(j, 5)
                i3 = myGlobalData.vPozicProtivnik24(j, 2)
                i8 = myGlobalData.vPozicProtivnik24(j, 3)
                i11 = myGlobalData.vPozicProtivnik24(j, 0)
                ' A 24-row is skipped when fAdvantage_prize_4Z returns True for any of columns 1,
                ' 4 or 5; all three calls run because And does not short-circuit.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(t)) And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(v)) And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(v1)) Then
                    Dim var_i2, var_i9 As Integer
                    var_i9 = 0
                    var_i2 = myGlobalData.vNumPozicProtivnik15 - 1
                    For k = var_i9 To var_i2
                        i5 = myGlobalData.vPozicProtivnik15(k, 0)
                        ' This plain If has the same effect as the Select Case used in the n = 2
                        ' branch.
                        If i5 = i11 Then
                            i1 = myGlobalData.vPozicProtivnik15(k, 0)
                            i10 = myGlobalData.vPozicProtivnik15(k, 1)
                            i13 = myGlobalData.vPozicProtivnik15(k, 2)
                            i15 = myGlobalData.vPozicProtivnik15(k, 6)
                            i_d = myGlobalData.vPozicProtivnik15(k, 7)
                            i_b = myGlobalData.vPozicProtivnik15(k, 3)
                            ' The first 15-row must have a column 3 unlike both i3 and i8, and
                            ' columns 6 and 7 that pass fAdvantage_prize_4Z.
                            If Not i_b = i3 And Not i_b = i8 And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i15)) And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i_d)) Then
                                Dim var_i3, var_i6 As Integer
                                var_i6 = 0
                                var_i3 = myGlobalData.vNumPozicProtivnik15 - 1
                                For i = var_i6 To var_i3
                                    i5 = myGlobalData.vPozicProtivnik15(i, 0)
                                    If i5 = i10 Or i5 = i13 Then
                                        i2 = myGlobalData.vPozicProtivnik15(i, 0)
                                        i6 = myGlobalData.vPozicProtivnik15(i, 1)
                                        i7 = myGlobalData.vPozicProtivnik15(i, 2)
                                        i12 = myGlobalData.vPozicProtivnik15(i, 6)
                                        i14 = myGlobalData.vPozicProtivnik15(i, 7)
                                        i16 = myGlobalData.vPozicProtivnik15(i, 3)
                                        ' Its column 3 must again differ from i3, i8 and i_b, and
                                        ' columns 6 and 7 must pass the reject test.
                                        If Not i16 = i3 And Not i16 = i8 And Not i16 = i_b And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i12)) And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i14)) Then
                                            ' The partner rule is as in the n = 2 branch: i1
                                            ' becomes the one of i10 and i13 that did not key this
                                            ' row, and j1 is always 1 by the check below.
                                            j1 = 0

                                            If j1 = 0 Then
                                                If i5 = i10 Then
                                                    i1 = i13
                                                    j1 = 1
                                                End If
                                            End If

                                            If j1 = 0 Then
                                                If i5 = i13 Then
                                                    i1 = i10
                                                    j1 = 1
                                                End If
                                            End If

                                            If j1 = 1 Then
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i1)) Then
                                                    Dim var_i4, var_i17 As Integer
                                                    var_i17 = 0
                                                    var_i4 = myGlobalData.vNumPozicProtivnik20 - 1
                                                    For i17 = var_i17 To var_i4
                                                        i5 = myGlobalData.vPozicProtivnik20(i17, 0)
                                                        If i5 = i6 Or i5 = i7 Then
                                                            i9 = myGlobalData.vPozicProtivnik20(i17, 0)
                                                            i2 = myGlobalData.vPozicProtivnik20(i17, 1)
                                                            t1 = myGlobalData.vPozicProtivnik20(i17, 3)
                                                            i12 = myGlobalData.vPozicProtivnik20(i17, 4)
                                                            i14 = myGlobalData.vPozicProtivnik20(i17, 5)
                                                            ' The 20-row must pass fPosRoundPos on its columns 0
                                                            ' and 1, and its column 1 must pass
                                                            ' fAdvantage_prize_4Z.
                                                            If myGlobalData.f2.fPosRoundPos(i9, i2) And Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i2)) Then
                                                                ' i4 becomes whichever of i6 and i7 did not key the
                                                                ' 20-row, as in the other branch.
                                                                j2 = 0

                                                                If j2 = 0 Then
                                                                    If i5 = i6 Then
                                                                        i4 = i7
                                                                        j2 = 1
                                                                    End If
                                                                End If

                                                                If j2 = 0 Then
                                                                    If i5 = i7 Then
                                                                        i4 = i6
                                                                        j2 = 1
                                                                    End If
                                                                End If

                                                                If j2 = 1 Then
                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(Cint(i4)) Then
                                                                        ' Unlike the n = 2 branch, the key must pass
                                                                        ' fCourseIsResolved_2 both with n (here 1) and with
                                                                        ' 2, on top of the same Igrok rule.
                                                                        If myGlobalData.f2.fCourseIsResolved_2(i11, n) And myGlobalData.f2.fCourseIsResolved_2(i11, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(i11) Or myGlobalData.Igrok = "0") Then
                                                                            ' This branch also writes to
                                                                            ' myGlobalData.vPozicIgrok and sets vFlag3 the same
                                                                            ' way, so callers cannot tell from these two values
                                                                            ' which branch produced the match.
                                                                            myGlobalData.vPozicIgrok = i11
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next i17
                                                End If
                                            End If
                                        End If
                                    End If
                                Next i
                            End If
                        End If
                    Next k
                End If
            Next j
        End If
    End Sub

End Class
