' Searches integer tables held by the class (the vPozicProtivnik and vPozicIgrok arrays, each with
' a vNum count) for chains of linked rows. When the first chain passes every check, it writes a
' chosen value to vPozicIgrok, sets vFlag3 to 1 and returns at once. Each method nests loops: an
' outer row supplies a key, inner tables are scanned for rows whose column 0 equals that key or
' one of a small set, and at each step the leftover members of a pair or triple are worked out and
' tested with f2.fAdvantage_prize_4Z or f2.fAdvantage_loss. The tables are only read here, and
' nothing in these methods ever sets vFlag3 back to 0. fCombo102 picks the Igrok or Protivnik
' tables by n, and fProtection_4_4Z_2_Plus_2_3 acts only when Igrok is "+".
Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a chain of linked rows and, on success, stores the starting row's column 1 value
    ''' (vCena1) in vPozicIgrok. The chain starts at a vPozicProtivnik20 row (vR18, vCena1). Next
    ''' comes a vPozicProtivnik30 row keyed by vCena1, then a vPozicProtivnik13 row holding vR18 in
    ''' column 0, 3, 4 or 5. After that comes a vPozicProtivnik24 row keyed by one of that row's
    ''' other three values, and finally a second vPozicProtivnik20 row keyed by one of the remaining
    ''' two. Rows are tried in table order and the first full chain wins.
    ''' </summary>
    Private Sub fProtection_4_14Z_Plus_1B_14Z_3_24Z()
        Dim vB, vC, vD As Integer
        Dim vR18 As Integer
        Dim vR18a As Integer
        Dim vR19 As Integer
        Dim vR20 As Integer
        Dim vCena1 As Integer
        Dim vCena2 As Integer
        Dim vCena3 As Integer
        Dim vFlag As Integer
        Dim vFlag1 As Integer
        Dim v1, v2, v3, v4 As Integer
        Dim vShlem1, vShlem3, vShlem4 As Integer

        ' Columns 0 and 1 of each row form the pair (vR18, vCena1) that the rest of the chain is
        ' built around; neither is reassigned during the inner search.
        For vi30 = 0 To vNumPozicProtivnik20 - 1
            vR18 = vPozicProtivnik20(vi30, 0)
            vCena1 = vPozicProtivnik20(vi30, 1)
            vShlem1 = vPozicProtivnik20(vi30, 3)
            vR19 = vPozicProtivnik20(vi30, 4)
            vR20 = vPozicProtivnik20(vi30, 5)

            ' The row is considered only when f2.fPosRoundPos accepts the pair and vCena1 fails
            ' f2.fAdvantage_prize_4Z; values taken later from the vPozicProtivnik24 and closing
            ' vPozicProtivnik20 rows are filtered by the same f2.fAdvantage_prize_4Z test.
            If f2.fPosRoundPos(vR18, vCena1) And Not (f2.fAdvantage_prize_4Z(vCena1)) Then
                If True Then
                    ' vPozicProtivnik30 is used only as a lookup: a row whose column 0 equals
                    ' vCena1 lets the search continue, and no other column of it is read. If
                    ' several rows match, the whole inner search repeats once for each.
                    For vi6 = 0 To vNumPozicProtivnik30 - 1
                        vR19 = vPozicProtivnik30(vi6, 0)
                        Select Case vR19
                            Case vCena1
                                ' Each vPozicProtivnik13 row carries four values in columns 0, 3,
                                ' 4 and 5, and a row qualifies when vR18 is one of them. vR19 and
                                ' vR20 are reused as scratch here; the enclosing Select Case was
                                ' evaluated before the loop began, so this does not change which
                                ' vPozicProtivnik30 rows match.
                                For vi1 = 0 To vNumPozicProtivnik13 - 1
                                    vB = vPozicProtivnik13(vi1, 0)
                                    vShlem1 = vPozicProtivnik13(vi1, 3)
                                    vR19 = vPozicProtivnik13(vi1, 4)
                                    vR20 = vPozicProtivnik13(vi1, 5)

                                    Select Case vR18
                                        Case vB, vShlem1, vR19, vR20
                                            v3 = vPozicProtivnik13(vi1, 0)
                                            v4 = vPozicProtivnik13(vi1, 3)
                                            vShlem3 = vPozicProtivnik13(vi1, 4)
                                            vShlem4 = vPozicProtivnik13(vi1, 5)
                                            vC = vPozicProtivnik13(vi1, 8)
                                            vD = vPozicProtivnik13(vi1, 9)

                                            If True Then
                                                ' Finds which of the four columns holds vR18 and
                                                ' puts the other three into v1, vShlem3 and v4,
                                                ' testing columns in the order 0, 3, 4, 5 so that
                                                ' only the first equal column counts. vFlag is an
                                                ' Integer, so comparing it with False tests for 0.
                                                ' Example: columns 10, 11, 12, 13 with vR18 = 12
                                                ' fail the first two tests, match the third and give
                                                ' v1 = 10, vShlem3 = 11, v4 = 13.
                                                vFlag = False
                                                If (vFlag = False) Then
                                                    If vR18 = vB Then
                                                        v1 = vShlem1
                                                        vShlem3 = vR19
                                                        v4 = vR20
                                                        vFlag = 1
                                                    End If
                                                End If
                                                If (vFlag = False) Then
                                                    If vR18 = vShlem1 Then
                                                        v1 = vB
                                                        vShlem3 = vR19
                                                        v4 = vR20
                                                        vFlag = 1
                                                    End If
                                                End If
                                                If (vFlag = False) Then
                                                    If vR18 = vR19 Then
                                                        v1 = vB
                                                        vShlem3 = vShlem1
                                                        v4 = vR20
                                                        vFlag = 1
                                                    End If
                                                End If
                                                If (vFlag = False) Then
                                                    If vR18 = vR20 Then
                                                        v1 = vB
                                                        vShlem3 = vShlem1
                                                        v4 = vR19
                                                        vFlag = 1
                                                    End If
                                                End If

                                                If (vFlag = 1) Then
                                                    ' Scans vPozicProtivnik24 for rows whose column 0 is
                                                    ' one of the three leftover values. vB is reused for
                                                    ' that key; v1, vShlem3 and v4 already hold what the
                                                    ' vPozicProtivnik13 row contributed, so its old
                                                    ' value is not needed.
                                                    For vi0 = 0 To vNumPozicProtivnik24 - 1
                                                        vB = vPozicProtivnik24(vi0, 0)
                                                        Select Case vB
                                                            Case v1, vShlem3, v4
                                                                ' Columns 1, 4 and 5 feed the f2.fAdvantage_prize_4Z
                                                                ' tests below, and column 6 (vD) feeds the Protivnik
                                                                ' check.
                                                                vCena2 = vPozicProtivnik24(vi0, 1)
                                                                vShlem1 = vPozicProtivnik24(vi0, 4)
                                                                vR19 = vPozicProtivnik24(vi0, 5)
                                                                vR18a = vPozicProtivnik24(vi0, 2)
                                                                vR20 = vPozicProtivnik24(vi0, 3)
                                                                vC = vPozicProtivnik24(vi0, 0)
                                                                vD = vPozicProtivnik24(vi0, 6)

                                                                ' The row is accepted only if none of columns 1, 4
                                                                ' and 5 passes f2.fAdvantage_prize_4Z, and either
                                                                ' Protivnik is "0", or Protivnik is "+" and column 6
                                                                ' is 0. Any other Protivnik value rejects every row.
                                                                If Not ((f2.fAdvantage_prize_4Z(vCena2))) And _
                                                                    Not ((f2.fAdvantage_prize_4Z(vShlem1))) And _
                                                                    Not ((f2.fAdvantage_prize_4Z(vR19))) And _
                                                                    ((Protivnik = "0") Or ((Protivnik = "+") And vD = 0)) Then

                                                                    ' Removes the matched key from the triple (v1,
                                                                    ' vShlem3, v4) and keeps the other two in v3 and v2.
                                                                    ' Continuing the example, a row keyed 11 gives v3 =
                                                                    ' 10 and v2 = 13. The key was selected from this
                                                                    ' same triple, so one branch always matches.
                                                                    vFlag1 = False
                                                                    If (vFlag1 = False) Then
                                                                        If vB = v1 Then
                                                                            v3 = vShlem3
                                                                            v2 = v4
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If
                                                                    If (vFlag1 = False) Then
                                                                        If vB = vShlem3 Then
                                                                            v3 = v1
                                                                            v2 = v4
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If
                                                                    If (vFlag1 = False) Then
                                                                        If vB = v4 Then
                                                                            v3 = v1
                                                                            v2 = vShlem3
                                                                            vFlag1 = 1
                                                                        End If
                                                                    End If

                                                                    If (vFlag1 = 1) Then
                                                                        ' Looks for a second vPozicProtivnik20 row whose
                                                                        ' column 0 is v3 or v2, closing the chain back on
                                                                        ' the table the search started from.
                                                                        For vi20 = 0 To vNumPozicProtivnik20 - 1
                                                                            vB = vPozicProtivnik20(vi20, 0)
                                                                            Select Case vB
                                                                                Case v3, v2
                                                                                    vC = vPozicProtivnik20(vi20, 0)
                                                                                    vD = vPozicProtivnik20(vi20, 1)
                                                                                    vShlem1 = vPozicProtivnik20(vi20, 3)
                                                                                    vR19 = vPozicProtivnik20(vi20, 4)
                                                                                    vR20 = vPozicProtivnik20(vi20, 5)

                                                                                    ' A row holding the same two values as the starting
                                                                                    ' pair, in either order, is skipped, so the chain
                                                                                    ' cannot close on its starting row or on that row's
                                                                                    ' mirror.
                                                                                    If (vC = vR18 And vD = vCena1) Or (vD = vR18 And vC = vCena1) Then
                                                                                    Else
                                                                                        ' Column 1 of the closing row must fail
                                                                                        ' f2.fAdvantage_prize_4Z.
                                                                                        If Not ((f2.fAdvantage_prize_4Z(vD))) Then
                                                                                            vFlag = 0
                                                                                            ' vFlag is reset first because it still holds 1 from
                                                                                            ' the vPozicProtivnik13 match. vCena3 then gets
                                                                                            ' whichever of v3 and v2 did not key this row; with
                                                                                            ' v3 = 10, v2 = 13 and a row keyed 13, vCena3 = 10.
                                                                                            If (vFlag = False) Then
                                                                                                If vB = v3 Then
                                                                                                    vCena3 = v2
                                                                                                    vFlag = 1
                                                                                                End If
                                                                                            End If
                                                                                            If (vFlag = False) Then
                                                                                                If vB = v2 Then
                                                                                                    vCena3 = v3
                                                                                                    vFlag = 1
                                                                                                End If
                                                                                            End If

                                                                                            If vFlag = 1 Then
                                                                                                ' On success vPozicIgrok becomes vCena1, the
                                                                                                ' starting row's column 1 rather than its column 0.
                                                                                                ' vFlag3 is set to 1 and the method returns at once,
                                                                                                ' so later rows are never tried.
                                                                                                If Not ((f2.fAdvantage_prize_4Z(vCena3))) Then
                                                                                                    vPozicIgrok = vCena1
                                                                                                    vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If
                                                                                            End If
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
                        End Select
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks for a two-row combination in a 27 table. When n is 2 it uses vPozicIgrok27 and
    ''' vPozicIgrok15 with f2.fAdvantage_loss; when n is 1 it uses vPozicProtivnik27 and
    ''' vPozicProtivnik15 with f2.fAdvantage_prize_4Z. Any other n returns without doing anything.
    ''' On success vPozicIgrok receives column 0 of the first 27 row.
    ''' </summary>
    Private Sub fCombo102(ByVal n As Integer)
        Dim v1, v2, v3, v4 As Integer
        Dim vB, vC, vD As Integer
        Dim vB2, vC2, vD2 As Integer
        Dim vR18 As Integer
        Dim vR18a As Integer
        Dim vR18b As Integer
        Dim vHelmet As Integer
        Dim vCena2 As Integer
        Dim vShlem1 As Integer
        Dim vShlem2 As Integer
        Dim vR19 As Integer

        Dim vFlag As Integer
        Dim vFlag2 As Integer

        ' This Select has only Case 2, so n = 1 falls through to the next Select; a successful n =
        ' 2 search exits before reaching it.
        Select Case n
            Case 2
                ' Each vPozicIgrok27 row is read as a key vR18 (column 0), a pair v1/vC (columns 1
                ' and 2) and a pair vD/vB (columns 3 and 4). The second row found below is read
                ' the same way into v4/vC2 and vD2/vB2.
                For vi1 = 0 To vNumPozicIgrok27 - 1
                    vR18 = vPozicIgrok27(vi1, 0)
                    v1 = vPozicIgrok27(vi1, 1)
                    vC = vPozicIgrok27(vi1, 2)
                    vD = vPozicIgrok27(vi1, 3)
                    vB = vPozicIgrok27(vi1, 4)

                    ' The row is skipped unless f2.fCheck_FineTuning accepts vR18 with the fixed
                    ' argument 14 and the current n.
                    If f2.fCheck_FineTuning(vR18, 14, n) Then
                        ' Each vPozicIgrok15 row keyed by vR18 supplies two linked values in
                        ' columns 1 and 2 (v2, v3). Its columns 6 and 7 must both fail
                        ' f2.fAdvantage_loss before those values are followed.
                        For vi10 = 0 To vNumPozicIgrok15 - 1
                            vR18b = vPozicIgrok15(vi10, 0)
                            If vR18b = vR18 Then
                                vR18a = vPozicIgrok15(vi10, 0)
                                v2 = vPozicIgrok15(vi10, 1)
                                v3 = vPozicIgrok15(vi10, 2)
                                vShlem2 = vPozicIgrok15(vi10, 6)
                                vHelmet = vPozicIgrok15(vi10, 7)
                                vCena2 = vPozicIgrok15(vi10, 3)

                                If Not (f2.fAdvantage_loss(vShlem2)) And Not f2.fAdvantage_loss(vHelmet) Then
                                    If True Then
                                        For vi19 = 0 To vNumPozicIgrok27 - 1
                                            vR18b = vPozicIgrok27(vi19, 0)
                                            Select Case vR18b
                                                Case v2, v3
                                                    vR18a = vPozicIgrok27(vi19, 0)
                                                    v4 = vPozicIgrok27(vi19, 1)
                                                    vC2 = vPozicIgrok27(vi19, 2)
                                                    vD2 = vPozicIgrok27(vi19, 3)
                                                    vB2 = vPozicIgrok27(vi19, 4)

                                                    ' A second row whose columns 3 and 4 hold the same
                                                    ' pair as the first row's, in either order, is
                                                    ' skipped, so the two rows must differ in that pair.
                                                    If (vD2 = vD And vB2 = vB) Or (vB2 = vD And vD2 = vB) Then
                                                    Else
                                                        If True Then
                                                            ' vHelmet is reused for whichever of v2 and v3 did
                                                            ' not key this row; its earlier column 7 value was
                                                            ' already tested. Example: v2 = 8, v3 = 9 and a row
                                                            ' keyed 9 give vHelmet = 8.
                                                            vFlag = 0
                                                            If (vFlag = False) Then
                                                                If vR18b = v2 Then
                                                                    vHelmet = v3
                                                                    vFlag = 1
                                                                End If
                                                            End If
                                                            If (vFlag = False) Then
                                                                If vR18b = v3 Then
                                                                    vHelmet = v2
                                                                    vFlag = 1
                                                                End If
                                                            End If

                                                            If vFlag = 1 Then
                                                                If Not f2.fAdvantage_loss(vHelmet) Then
                                                                    ' Looks for a value shared between the first row's
                                                                    ' pair (v1, vC) and the second row's pair (v4, vC2).
                                                                    ' vShlem1 gets the first pair's other value and vR19
                                                                    ' gets the second pair's other value. Tests run in
                                                                    ' the order v4=v1, v4=vC, vC2=v1, vC2=vC, and the
                                                                    ' first hit wins. Example: v1 = 5, vC = 7, v4 = 7,
                                                                    ' vC2 = 9 gives vR19 = 9 and vShlem1 = 5. With no
                                                                    ' shared value, vFlag2 stays 0 and the row is
                                                                    ' dropped.
                                                                    vFlag2 = 0
                                                                    If (vFlag2 = False) Then
                                                                        If v4 = v1 Then
                                                                            vR19 = vC2
                                                                            vShlem1 = vC
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    If (vFlag2 = False) Then
                                                                        If v4 = vC Then
                                                                            vR19 = vC2
                                                                            vShlem1 = v1
                                                                            vFlag2 = 1

                                                                        End If
                                                                    End If
                                                                    If (vFlag2 = False) Then
                                                                        If vC2 = v1 Then
                                                                            vR19 = v4
                                                                            vShlem1 = vC
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    If (vFlag2 = False) Then
                                                                        If vC2 = vC Then
                                                                            vR19 = v4
                                                                            vShlem1 = v1
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If

                                                                    If (vFlag2 = 1) Then
                                                                        ' Both leftover values must fail f2.fAdvantage_loss.
                                                                        ' Then vR18, the first row's key, goes to
                                                                        ' vPozicIgrok, vFlag3 is set to 1 and the method
                                                                        ' returns.
                                                                        If Not f2.fAdvantage_loss(vR19) And Not f2.fAdvantage_loss(vShlem1) Then
                                                                            vPozicIgrok = vR18
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
        End Select

        ' The n = 1 branch repeats the search above over the vPozicProtivnik tables, with each
        ' f2.fAdvantage_loss test replaced by f2.fAdvantage_prize_4Z.
        Select Case n
            Case 1
                For vi1 = 0 To vNumPozicProtivnik27 - 1
                    vR18 = vPozicProtivnik27(vi1, 0)
                    v1 = vPozicProtivnik27(vi1, 1)
                    vC = vPozicProtivnik27(vi1, 2)
                    vD = vPozicProtivnik27(vi1, 3)
                    vB = vPozicProtivnik27(vi1, 4)

                    ' Same f2.fCheck_FineTuning gate as the n = 2 branch, with n passed through as
                    ' 1.
                    If f2.fCheck_FineTuning(vR18, 14, n) Then
                        For vi10 = 0 To vNumPozicProtivnik15 - 1
                            vR18b = vPozicProtivnik15(vi10, 0)
                            If vR18b = vR18 Then
                                vR18a = vPozicProtivnik15(vi10, 0)
                                v2 = vPozicProtivnik15(vi10, 1)
                                v3 = vPozicProtivnik15(vi10, 2)
                                vShlem2 = vPozicProtivnik15(vi10, 6)
                                vHelmet = vPozicProtivnik15(vi10, 7)

                                vCena2 = vPozicProtivnik15(vi10, 3)

                                ' Columns 6 and 7 of the matching vPozicProtivnik15 row must both
                                ' fail f2.fAdvantage_prize_4Z before v2 and v3 are followed.
                                If Not (f2.fAdvantage_prize_4Z(vShlem2)) And Not f2.fAdvantage_prize_4Z(vHelmet) Then

                                    If True Then
                                        For vi19 = 0 To vNumPozicProtivnik27 - 1
                                            vR18b = vPozicProtivnik27(vi19, 0)

                                            Select Case vR18b
                                                Case v2, v3
                                                    vR18a = vPozicProtivnik27(vi19, 0)
                                                    v4 = vPozicProtivnik27(vi19, 1)
                                                    vC2 = vPozicProtivnik27(vi19, 2)
                                                    vD2 = vPozicProtivnik27(vi19, 3)
                                                    vB2 = vPozicProtivnik27(vi19, 4)

                                                    ' As in the n = 2 branch, the second row must not
                                                    ' repeat the first row's column 3/4 pair in either
                                                    ' order.
                                                    If (vD2 = vD And vB2 = vB) Or (vB2 = vD And vD2 = vB) Then
                                                    Else
                                                        If True Then
                                                            vFlag = 0
                                                            If (vFlag = False) Then
                                                                If vR18b = v2 Then
                                                                    vHelmet = v3
                                                                    vFlag = 1
                                                                End If
                                                            End If
                                                            If (vFlag = False) Then
                                                                If vR18b = v3 Then
                                                                    vHelmet = v2
                                                                    vFlag = 1
                                                                End If
                                                            End If

                                                            If vFlag = 1 Then
                                                                ' vHelmet now holds the leftover member of v2/v3,
                                                                ' which must fail f2.fAdvantage_prize_4Z.
                                                                If Not f2.fAdvantage_prize_4Z(vHelmet) Then
                                                                    ' Same shared-value search over (v1, vC) and (v4,
                                                                    ' vC2), tried in the same order, with the first hit
                                                                    ' winning.
                                                                    vFlag2 = 0
                                                                    If (vFlag2 = False) Then
                                                                        If v4 = v1 Then
                                                                            vR19 = vC2
                                                                            vShlem1 = vC
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    If (vFlag2 = False) Then
                                                                        If v4 = vC Then
                                                                            vR19 = vC2
                                                                            vShlem1 = v1
                                                                            vFlag2 = 1

                                                                        End If
                                                                    End If
                                                                    If (vFlag2 = False) Then
                                                                        If vC2 = v1 Then
                                                                            vR19 = v4
                                                                            vShlem1 = vC
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If
                                                                    If (vFlag2 = False) Then
                                                                        If vC2 = vC Then
                                                                            vR19 = v4
                                                                            vShlem1 = v1
                                                                            vFlag2 = 1
                                                                        End If
                                                                    End If

                                                                    If vFlag2 = 1 Then
                                                                        ' Success stores the first row's key in vPozicIgrok
                                                                        ' and sets vFlag3 to 1 before returning.
                                                                        If Not (f2.fAdvantage_prize_4Z(vR19)) And _
                                                                            Not (f2.fAdvantage_prize_4Z(vShlem1)) Then
                                                                            vPozicIgrok = vR18
                                                                            vFlag3 = 1

                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Starts from a vPozicProtivnik20 row (vR18, vCena1). It requires a vPozicProtivnik30 row
    ''' keyed by vR18 and a vPozicProtivnik15 row keyed by vR18, whose columns 1 and 2 give two
    ''' linked values. It then needs a vPozicProtivnik24 row keyed by one of those values. On
    ''' success vPozicIgrok becomes vR18.
    ''' </summary>
    Private Sub fProtection_4_4Z_2_Plus_2_3()
        Dim vR18 As Integer
        Dim vR18a As Integer
        Dim vR18b As Integer
        Dim vR18c As Integer
        Dim vCena1 As Integer
        Dim vHelmet As Integer
        Dim vCena2 As Integer
        Dim vShlem1 As Integer
        Dim vR19 As Integer
        Dim vR20 As Integer
        Dim vB As Integer
        Dim vC As Integer
        Dim vD As Integer
        Dim vd1 As Integer

        Dim vFlag As Integer

        ' For any Igrok value other than "+", the method returns without touching vPozicIgrok or
        ' vFlag3.
        If Igrok = "+" Then
            For vi10 = 0 To vNumPozicProtivnik20 - 1
                vR18 = vPozicProtivnik20(vi10, 0)
                vCena1 = vPozicProtivnik20(vi10, 1)
                vShlem1 = vPozicProtivnik20(vi10, 3)
                vR19 = vPozicProtivnik20(vi10, 4)
                vR20 = vPozicProtivnik20(vi10, 5)

                ' Same entry test as fProtection_4_14Z_Plus_1B_14Z_3_24Z: f2.fPosRoundPos must
                ' accept the pair, and vCena1 must fail f2.fAdvantage_prize_4Z.
                If f2.fPosRoundPos(vR18, vCena1) And Not (f2.fAdvantage_prize_4Z(vCena1)) Then
                    If True Then
                        For vi20 = 0 To vNumPozicProtivnik30 - 1
                            vR18b = vPozicProtivnik30(vi20, 0)
                            ' fProtection_4_14Z_Plus_1B_14Z_3_24Z keys vPozicProtivnik30 by
                            ' vCena1, but this lookup is keyed by vR18; only the presence of a
                            ' matching row matters.
                            Select Case vR18b
                                Case vR18
                                    ' vPozicProtivnik15 rows keyed by vR18 give the linked pair
                                    ' vCena2 (column 1) and vC (column 2). Their columns 6 and 7
                                    ' must both fail f2.fAdvantage_prize_4Z.
                                    For vi1 = 0 To vNumPozicProtivnik15 - 1
                                        vR18a = vPozicProtivnik15(vi1, 0)
                                        Select Case vR18a
                                            Case vR18
                                                vB = vPozicProtivnik15(vi1, 0)
                                                vCena2 = vPozicProtivnik15(vi1, 1)
                                                vC = vPozicProtivnik15(vi1, 2)
                                                vShlem1 = vPozicProtivnik15(vi1, 6)
                                                vHelmet = vPozicProtivnik15(vi1, 7)
                                                vD = vPozicProtivnik15(vi1, 3)

                                                If Not f2.fAdvantage_prize_4Z(vShlem1) And Not (f2.fAdvantage_prize_4Z(vHelmet)) Then
                                                    If True Then
                                                        ' vR18b is reused for the vPozicProtivnik24 key; the
                                                        ' vPozicProtivnik30 Select Case above was evaluated
                                                        ' before this loop began, so its match is not
                                                        ' disturbed.
                                                        For vi6 = 0 To vNumPozicProtivnik24 - 1
                                                            vR18b = vPozicProtivnik24(vi6, 0)
                                                            Select Case vR18b
                                                                Case vCena2, vC
                                                                    ' vCena1 and vShlem1 are overwritten with this row's
                                                                    ' columns 1 and 4. The starting vCena1 was already
                                                                    ' tested in the entry condition and is not read
                                                                    ' again for this starting row.
                                                                    vCena1 = vPozicProtivnik24(vi6, 1)
                                                                    vShlem1 = vPozicProtivnik24(vi6, 4)
                                                                    vR19 = vPozicProtivnik24(vi6, 5)
                                                                    vR18c = vPozicProtivnik24(vi6, 2)
                                                                    vR20 = vPozicProtivnik24(vi6, 3)
                                                                    vB = vPozicProtivnik24(vi6, 0)

                                                                    ' Columns 1, 4 and 5 of the vPozicProtivnik24 row
                                                                    ' must all fail f2.fAdvantage_prize_4Z.
                                                                    If Not (f2.fAdvantage_prize_4Z(vCena1)) _
                                                                        And Not (f2.fAdvantage_prize_4Z(vShlem1)) _
                                                                        And Not (f2.fAdvantage_prize_4Z(vR19)) Then

                                                                        ' vd1 gets the member of (vCena2, vC) that did not
                                                                        ' key this row; for example, vCena2 = 4, vC = 6 and
                                                                        ' a row keyed 6 give vd1 = 4. One branch always
                                                                        ' matches because the key was selected from that
                                                                        ' pair.
                                                                        vFlag = 0
                                                                        If (vFlag = False) Then
                                                                            If vR18b = vCena2 Then
                                                                                vd1 = vC
                                                                                vFlag = 1
                                                                            End If
                                                                        End If
                                                                        If (vFlag = False) Then
                                                                            If vR18b = vC Then
                                                                                vd1 = vCena2
                                                                                vFlag = 1
                                                                            End If
                                                                        End If

                                                                        If vFlag = 1 Then
                                                                            ' If vd1 also fails f2.fAdvantage_prize_4Z, vR18
                                                                            ' goes to vPozicIgrok, vFlag3 is set to 1 and the
                                                                            ' search stops at this first hit.
                                                                            If Not f2.fAdvantage_prize_4Z(vd1) Then
                                                                                vPozicIgrok = vR18
                                                                                vFlag3 = 1

                                                                                Exit Sub
                                                                            End If
                                                                        End If
                                                                    End If
                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                            End Select
                        Next
                    End If
                End If
            Next
        End If
    End Sub
End Class
