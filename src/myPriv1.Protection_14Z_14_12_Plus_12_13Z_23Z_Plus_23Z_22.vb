Option Strict Off
Option Explicit On
Partial Public Class myPriv1

#Region "Описание функций до введения массива исключений 1"

    ''' <summary>
    ''' Searches for one defensive pattern anchored on position v20_0. v20_0 must be a row of table 20,
    ''' appear in column 0 of table 30 and of table 15, and link through two rows of table 27 to a
    ''' further row of table 15. The first chain in table order that passes every test, and whose
    ''' move fCourseIsResolved_2 allows, wins. If no chain passes, or a table count is 0, neither
    ''' vPozicIgrok nor vFlag3 changes.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_Plus_12_13Z_23Z_Plus_23Z_22_Plus_13Z_22()
        Dim v20_3, v20_0, v20_4, v20_1 As Integer
        Dim i20, vFound1, vFound2, v20_5 As Integer
        Dim i30, i15, i27, i27b, i15b, vFound3 As Integer
        Dim vKey, v15_0, v15_1, v15_2, v15_6, v15_7, v15_3 As Integer
        Dim v27_0, v27_1, v27_2, v27_3, v27_4 As Integer
        Dim v27b_0, v27b_1, v27b_2, v27b_3, v27b_4 As Integer
        Dim v15b_0, v15b_1, v15b_2, v15b_6, v15b_7, v15b_3 As Integer
        Dim vOther15, vOther27b, vOther27, vOther15b As Integer
        ' Every row of table 20 is tried in order. Earlier rows take priority because
        ' the method exits on the first match.
        For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            v20_0 = myGlobalData.vPozicProtivnik20(i20, 0)
            v20_1 = myGlobalData.vPozicProtivnik20(i20, 1)
            v20_3 = myGlobalData.vPozicProtivnik20(i20, 3)
            v20_4 = myGlobalData.vPozicProtivnik20(i20, 4)
            v20_5 = myGlobalData.vPozicProtivnik20(i20, 5)

            ' The row is skipped unless fPosRoundPos accepts (v20_0, v20_1) and v20_1 carries no 4Z
            ' advantage.
            If myGlobalData.f2.fPosRoundPos(v20_0, v20_1) = True And myGlobalData.f2.fAdvantage_prize_4Z(v20_1) = False Then

                ' Table 30 only has to contain v20_0 in column 0. A repeated row runs the same inner
                ' search again, with the same outcome.
                For i30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    vKey = myGlobalData.vPozicProtivnik30(i30, 0)
                    Select Case vKey
                        Case v20_0
                            For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                vKey = myGlobalData.vPozicProtivnik15(i15, 0)
                                Select Case vKey
                                    Case v20_0
                                        v15_0 = myGlobalData.vPozicProtivnik15(i15, 0)
                                        v15_1 = myGlobalData.vPozicProtivnik15(i15, 1)
                                        v15_2 = myGlobalData.vPozicProtivnik15(i15, 2)
                                        v15_6 = myGlobalData.vPozicProtivnik15(i15, 6)
                                        v15_7 = myGlobalData.vPozicProtivnik15(i15, 7)
                                        v15_3 = myGlobalData.vPozicProtivnik15(i15, 3)
                                        ' Both values in columns 6 and 7 of the table 15 row must
                                        ' be free of the 4Z advantage. Column 3 (v15_3) is kept so
                                        ' later links can be required to differ from it.
                                        If myGlobalData.f2.fAdvantage_prize_4Z(v15_6) = False And myGlobalData.f2.fAdvantage_prize_4Z(v15_7) = False Then
                                            For i27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                vKey = myGlobalData.vPozicProtivnik27(i27, 0)
                                                Select Case vKey
                                                    ' "Case Is = v15_1, v15_2" matches either value, so a
                                                    ' table 27 row is taken if its column 0 equals
                                                    ' either end of the table 15 pair.
                                                    Case Is = v15_1, v15_2
                                                        v27_0 = myGlobalData.vPozicProtivnik27(i27, 0)
                                                        v27_1 = myGlobalData.vPozicProtivnik27(i27, 1)
                                                        v27_2 = myGlobalData.vPozicProtivnik27(i27, 2)
                                                        v27_3 = myGlobalData.vPozicProtivnik27(i27, 3)
                                                        v27_4 = myGlobalData.vPozicProtivnik27(i27, 4)
                                                        ' Neither column 3 nor column 4 of the table 27 row
                                                        ' may equal v15_3.
                                                        If (v27_3 <> v15_3) And (v27_4 <> v15_3) Then
                                                            ' v15_1 is tested first, so when v15_1 equals v15_2 the
                                                            ' first branch decides. The row was selected by
                                                            ' matching one of the two values, so vFound1 always
                                                            ' reaches 1 here.
                                                            vFound1 = 0
                                                            If vFound1 = 0 Then
                                                                If vKey = v15_1 Then
                                                                    vOther15 = v15_2
                                                                    vFound1 = 1
                                                                End If
                                                            End If
                                                            If vFound1 = 0 Then
                                                                If vKey = v15_2 Then
                                                                    vOther15 = v15_1
                                                                    vFound1 = 1
                                                                End If
                                                            End If
                                                            If vFound1 = 1 Then
                                                                If True Then
                                                                    ' Second scan of table 27 for another row with the
                                                                    ' same column 0 value v27_0.
                                                                    For i27b = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                        vKey = myGlobalData.vPozicProtivnik27(i27b, 0)
                                                                        Select Case vKey
                                                                            Case v27_0
                                                                                v27b_0 = myGlobalData.vPozicProtivnik27(i27b, 0)
                                                                                v27b_1 = myGlobalData.vPozicProtivnik27(i27b, 1)
                                                                                v27b_2 = myGlobalData.vPozicProtivnik27(i27b, 2)
                                                                                v27b_3 = myGlobalData.vPozicProtivnik27(i27b, 3)
                                                                                v27b_4 = myGlobalData.vPozicProtivnik27(i27b, 4)
                                                                                ' A row with the same pair in columns 3 and 4 as the
                                                                                ' first row, in either order, falls into the empty
                                                                                ' Then branch and is passed over. This also skips
                                                                                ' the row found at i27 itself. Example: v27_3=4, v27_4=9
                                                                                ' rejects rows holding (4,9) or (9,4).
                                                                                If (v27b_3 = v27_3 And v27b_4 = v27_4) Or (v27b_3 = v27_4 And v27b_4 = v27_3) Then
                                                                                Else
                                                                                    If (v27b_3 <> v15_3) And (v27b_4 <> v15_3) Then
                                                                                        ' Looks for table 15 rows whose column 0 equals
                                                                                        ' either end of the second table 27 row.
                                                                                        For i15b = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                            vKey = myGlobalData.vPozicProtivnik15(i15b, 0)
                                                                                            Select Case vKey
                                                                                                Case v27b_1, v27b_2
                                                                                                    v15b_0 = myGlobalData.vPozicProtivnik15(i15b, 0)
                                                                                                    v15b_1 = myGlobalData.vPozicProtivnik15(i15b, 1)
                                                                                                    v15b_2 = myGlobalData.vPozicProtivnik15(i15b, 2)
                                                                                                    v15b_6 = myGlobalData.vPozicProtivnik15(i15b, 6)
                                                                                                    v15b_7 = myGlobalData.vPozicProtivnik15(i15b, 7)
                                                                                                    v15b_3 = myGlobalData.vPozicProtivnik15(i15b, 3)
                                                                                                    ' Column 3 of this row must differ from all five
                                                                                                    ' values already used: v15_3, v27_3, v27_4, v27b_3 and v27b_4.
                                                                                                    If (v15b_3 <> v15_3) And (v15b_3 <> v27_3) And (v15b_3 <> v27_4) And (v15b_3 <> v27b_3) And (v15b_3 <> v27b_4) Then
                                                                                                        ' vOther27b becomes the end of the pair (v27b_1, v27b_2)
                                                                                                        ' that did not match, and v27b_1 is tested first. As
                                                                                                        ' with vFound1, vFound2 always becomes 1, because the row
                                                                                                        ' was selected by one of the two values.
                                                                                                        vFound2 = 0
                                                                                                        If vFound2 = 0 Then
                                                                                                            If vKey = v27b_1 Then
                                                                                                                vOther27b = v27b_2
                                                                                                                vFound2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFound2 = 0 Then
                                                                                                            If vKey = v27b_2 Then
                                                                                                                vOther27b = v27b_1
                                                                                                                vFound2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFound2 = 1 Then
                                                                                                            If myGlobalData.f2.fAdvantage_prize_4Z(vOther27b) = False Then
                                                                                                                ' Finds a value shared by the first table 27 pair
                                                                                                                ' (v27_1, v27_2) and this table 15 pair (v15b_1,
                                                                                                                ' v15b_2). It keeps the remaining end of each: vOther27
                                                                                                                ' from the table 27 pair and vOther15b from the table
                                                                                                                ' 15 pair. The four checks run in order and the
                                                                                                                ' first hit wins. Example: v27_1=5, v27_2=8, v15b_1=8,
                                                                                                                ' v15b_2=3 fails the first check and meets the
                                                                                                                ' second, giving vOther27=5 and vOther15b=3. If the pairs
                                                                                                                ' share no value, vFound3 stays 0 and the row is
                                                                                                                ' dropped.
                                                                                                                vFound3 = 0
                                                                                                                If vFound3 = 0 Then
                                                                                                                    If v15b_1 = v27_1 Then
                                                                                                                        vOther27 = v27_2
                                                                                                                        vOther15b = v15b_2
                                                                                                                        vFound3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFound3 = 0 Then
                                                                                                                    If v15b_1 = v27_2 Then
                                                                                                                        vOther27 = v27_1
                                                                                                                        vOther15b = v15b_2
                                                                                                                        vFound3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFound3 = 0 Then
                                                                                                                    If v15b_2 = v27_1 Then
                                                                                                                        vOther27 = v27_2
                                                                                                                        vOther15b = v15b_1
                                                                                                                        vFound3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFound3 = 0 Then
                                                                                                                    If v15b_2 = v27_2 Then
                                                                                                                        vOther27 = v27_1
                                                                                                                        vOther15b = v15b_1
                                                                                                                        vFound3 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If vFound3 = 1 Then
                                                                                                                    ' Both leftover ends must be free of the 4Z
                                                                                                                    ' advantage.
                                                                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(vOther27) = False And myGlobalData.f2.fAdvantage_prize_4Z(vOther15b) = False Then
                                                                                                                        ' This is the final gate: fCourseIsResolved_2 must
                                                                                                                        ' allow the move at v20_0 with argument 2. A chain that
                                                                                                                        ' passes every other test but fails here is skipped,
                                                                                                                        ' and the search goes on.
                                                                                                                        If myGlobalData.f2.fCourseIsResolved_2(v20_0, 2) Then
                                                                                                                            myGlobalData.vPozicIgrok = v20_0
                                                                                                                            vFlag3 = 1
                                                                                                                            ' Leaving at once keeps the first match, so later
                                                                                                                            ' rows cannot overwrite vPozicIgrok.
                                                                                                                            Exit Sub
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                            End Select
                                                                                        Next i15b
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next i27b
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next i27
                                        End If
                                End Select
                            Next i15
                    End Select
                Next i30
            End If
        Next i20
    End Sub

    ''' <summary>
    ''' Searches for the pattern named in the comment below, anchored on position v20_0. v20_0 must appear
    ''' in any of columns 0 to 2 of table 30. Two different table 15 rows must start at v20_0, and for
    ''' each of them a table 20 row must sit at one end of its pair. The first match in table order
    ''' sets vPozicIgrok to v20_0 and vFlag3 to 1. If there is no match, or a table count is 0, nothing
    ''' changes.
    ''' </summary>
    Private Sub fProtection_14Z_14_12_22_Plus_12_24Z_Plus_22_34Z()
        '14Z.14.12_22+12.24Z+22.34Z
        Dim v20_0 As Integer
        Dim i20, vFound1, vFound2 As Integer
        Dim v20_1, v20_3, v20_4, v20_5 As Integer
        Dim i30, vKey, v30_1, v30_2 As Integer
        Dim i15, v15_0, v15_1, v15_2, v15_6, v15_7, v15_3 As Integer
        Dim i15b, v15b_0, v15b_1, v15b_2, v15b_6, v15b_7, v15b_3 As Integer
        Dim i20b, v20b_0, v20b_1, v20b_3, v20b_4, v20b_5 As Integer
        Dim i20c, v20c_0, v20c_1, v20c_3, v20c_4, v20c_5 As Integer
        Dim vOther15, vOther15b As Integer
        ' Every row of table 20 is tried in order, and the earliest passing row wins.
        For i20 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            v20_0 = myGlobalData.vPozicProtivnik20(i20, 0)
            v20_1 = myGlobalData.vPozicProtivnik20(i20, 1)
            v20_3 = myGlobalData.vPozicProtivnik20(i20, 3)
            v20_4 = myGlobalData.vPozicProtivnik20(i20, 4)
            v20_5 = myGlobalData.vPozicProtivnik20(i20, 5)

            ' Unlike the first pattern, the anchor row is not checked with fPosRoundPos. Only its
            ' column 1 must be free of the 4Z advantage.
            If myGlobalData.f2.fAdvantage_prize_4Z(v20_1) = False Then
                For i30 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    vKey = myGlobalData.vPozicProtivnik30(i30, 0)
                    v30_1 = myGlobalData.vPozicProtivnik30(i30, 1)
                    v30_2 = myGlobalData.vPozicProtivnik30(i30, 2)
                    ' v20_0 may sit in column 0, 1 or 2 of the table 30 row. A repeated match runs
                    ' the same inner search again, with the same outcome.
                    Select Case v20_0
                        Case vKey, v30_1, v30_2
                            For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                vKey = myGlobalData.vPozicProtivnik15(i15, 0)
                                Select Case vKey
                                    Case v20_0
                                        v15_0 = myGlobalData.vPozicProtivnik15(i15, 0)
                                        v15_1 = myGlobalData.vPozicProtivnik15(i15, 1)
                                        v15_2 = myGlobalData.vPozicProtivnik15(i15, 2)
                                        v15_6 = myGlobalData.vPozicProtivnik15(i15, 6)
                                        v15_7 = myGlobalData.vPozicProtivnik15(i15, 7)
                                        v15_3 = myGlobalData.vPozicProtivnik15(i15, 3)
                                        ' The first table 15 row must have no 4Z advantage in
                                        ' columns 6 and 7. Its column 3 (v15_3) then marks it for
                                        ' the next scan.
                                        If myGlobalData.f2.fAdvantage_prize_4Z(v15_6) = False And myGlobalData.f2.fAdvantage_prize_4Z(v15_7) = False Then
                                            ' Looks for a second table 15 row with the same column
                                            ' 0. Requiring v15b_3 to differ from v15_3 rules out the
                                            ' row at i15 itself, so the two links come from
                                            ' separate rows.
                                            For i15b = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                vKey = myGlobalData.vPozicProtivnik15(i15b, 0)
                                                Select Case vKey
                                                    Case v20_0
                                                        v15b_0 = myGlobalData.vPozicProtivnik15(i15b, 0)
                                                        v15b_1 = myGlobalData.vPozicProtivnik15(i15b, 1)
                                                        v15b_2 = myGlobalData.vPozicProtivnik15(i15b, 2)
                                                        v15b_6 = myGlobalData.vPozicProtivnik15(i15b, 6)
                                                        v15b_7 = myGlobalData.vPozicProtivnik15(i15b, 7)
                                                        v15b_3 = myGlobalData.vPozicProtivnik15(i15b, 3)
                                                        If v15b_3 <> v15_3 And myGlobalData.f2.fAdvantage_prize_4Z(v15b_6) = False And myGlobalData.f2.fAdvantage_prize_4Z(v15b_7) = False Then
                                                            ' Looks for a table 20 row whose column 0 is either
                                                            ' end of the first table 15 pair. It must pass
                                                            ' fPosRoundPos and carry no 4Z advantage in column
                                                            ' 1.
                                                            For i20b = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                vKey = myGlobalData.vPozicProtivnik20(i20b, 0)
                                                                Select Case vKey
                                                                    Case Is = v15_1, v15_2
                                                                        v20b_0 = myGlobalData.vPozicProtivnik20(i20b, 0)
                                                                        v20b_1 = myGlobalData.vPozicProtivnik20(i20b, 1)
                                                                        v20b_3 = myGlobalData.vPozicProtivnik20(i20b, 3)
                                                                        v20b_4 = myGlobalData.vPozicProtivnik20(i20b, 4)
                                                                        v20b_5 = myGlobalData.vPozicProtivnik20(i20b, 5)
                                                                        If myGlobalData.f2.fPosRoundPos(v20b_0, v20b_1) = True And myGlobalData.f2.fAdvantage_prize_4Z(v20b_1) = False Then
                                                                            ' v15_1 is tested first, so when both ends are equal
                                                                            ' the first branch decides. The row was selected by
                                                                            ' one of these values, so vFound1 always becomes 1.
                                                                            vFound1 = 0
                                                                            If vFound1 = 0 Then
                                                                                If vKey = v15_1 Then
                                                                                    vOther15 = v15_2
                                                                                    vFound1 = 1
                                                                                End If
                                                                            End If
                                                                            If vFound1 = 0 Then
                                                                                If vKey = v15_2 Then
                                                                                    vOther15 = v15_1
                                                                                    vFound1 = 1
                                                                                End If
                                                                            End If
                                                                            If vFound1 = 1 Then
                                                                                ' The other end of the first pair (vOther15) must also
                                                                                ' be free of the 4Z advantage before the second pair
                                                                                ' is checked.
                                                                                If myGlobalData.f2.fAdvantage_prize_4Z(vOther15) = False Then
                                                                                    ' Repeats the same test for the second table 15
                                                                                    ' row's pair (v15b_1, v15b_2), with vOther15b as the
                                                                                    ' other end. Example: v15b_1=6, v15b_2=11 and a table
                                                                                    ' 20 row starting at 11 gives vOther15b=6.
                                                                                    For i20c = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                        vKey = myGlobalData.vPozicProtivnik20(i20c, 0)
                                                                                        Select Case vKey
                                                                                            Case v15b_1, v15b_2
                                                                                                v20c_0 = myGlobalData.vPozicProtivnik20(i20c, 0)
                                                                                                v20c_1 = myGlobalData.vPozicProtivnik20(i20c, 1)
                                                                                                v20c_3 = myGlobalData.vPozicProtivnik20(i20c, 3)
                                                                                                v20c_4 = myGlobalData.vPozicProtivnik20(i20c, 4)
                                                                                                v20c_5 = myGlobalData.vPozicProtivnik20(i20c, 5)
                                                                                                If myGlobalData.f2.fPosRoundPos(v20c_0, v20c_1) = True And myGlobalData.f2.fAdvantage_prize_4Z(v20c_1) = False Then
                                                                                                    vFound2 = 0
                                                                                                    If vFound2 = 0 Then
                                                                                                        If vKey = v15b_1 Then
                                                                                                            vOther15b = v15b_2
                                                                                                            vFound2 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFound2 = 0 Then
                                                                                                        If vKey = v15b_2 Then
                                                                                                            vOther15b = v15b_1
                                                                                                            vFound2 = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If vFound2 = 1 Then
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(vOther15b) = False Then
                                                                                                            ' This is the final gate on the anchor move. If
                                                                                                            ' fCourseIsResolved_2 refuses it, the search
                                                                                                            ' continues with the next candidate.
                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(v20_0, 2) Then
                                                                                                                myGlobalData.vPozicIgrok = v20_0
                                                                                                                vFlag3 = 1
                                                                                                                ' Leaving at once keeps the first match, so later
                                                                                                                ' rows cannot overwrite vPozicIgrok.
                                                                                                                Exit Sub
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                        End Select
                                                                                    Next i20c
                                                                                End If
                                                                            End If
                                                                        End If
                                                                End Select
                                                            Next i20b
                                                        End If
                                                End Select
                                            Next i15b
                                        End If
                                End Select
                            Next i15
                    End Select
                Next i30
            End If
        Next i20
    End Sub

#End Region


End Class
