' Two private search routines scan the position tables kept in myGlobalData (vPozicProtivnik20,
' 30, 13, 15, 27, 24 and 12) for a chain of rows linked through shared values. When a whole chain
' passes every fPosRoundPos and fAdvantage_prize_4Z test and fCourseIsResolved_2 accepts the
' value, a routine writes that value to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and leaves at
' once. Each nested loop keeps only rows whose column 0 equals one of a few values from the row
' one level out. An if-chain then collects the sibling values that drive the next level. The code
' here only reads the tables and their counts, so each count must match the filled rows before a
' call; when no chain succeeds, neither routine assigns vPozicIgrok or vFlag3.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1


    ''' <summary>
    ''' Searches for a candidate x11 from column 0 of vPozicProtivnik20 that heads a chain through
    ''' table 30, then tables 13, 15, 27, 24 and 12, and back to table 20, each level joined to the
    ''' one before by a shared value. The stored result depends only on x11. The first row i for
    ''' which some complete chain exists and fCourseIsResolved_2(x11, 2) returns True wins, and
    ''' later rows are never examined.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_12_11_Plus_11B_13Z_13_Plus_13Z_11_Plus_11_24Z()
        'Cеребряные друзья: 11Б-4 , 11Б-7
        'Чёрный друг: 11Б-3   З13-4    З14-3
        'Защита от к/р: 11Б-4, 11Б-7

        Dim xI, yI, x13, y13, x24, y24, x14, y14, x11, y11, x15, y15, x12, _
            y12, x20, y20, x27, y27 As Integer
        Dim x21, y21, x22, x23, x25, y25 As Integer
        Dim x30, y30, x31, y31, x32, y32, x33 As Integer
        Dim x40, y40, x41, y41, x42 As Integer
        Dim x50, y50, x51, y51, x52, y52 As Integer
        Dim x60, y60, x61, y61, x62, y62 As Integer
        Dim x70, y70, x71, y71, x72 As Integer
        ' Each Flag_ variable marks, within one if-chain, that a branch has already matched, so at
        ' most one branch assigns; it is reset to 0 before each chain.
        Dim Flag_11B As Integer
        Dim Flag_24 As Integer
        Dim Flag_15 As Integer
        Dim Flag_27 As Integer
        Dim Flag_12 As Integer

        Dim i, j, j2, i4, j4, j3, j1, i1 As Integer

        ' Outer loop over the candidates; with a count of 0 the body never runs and the method
        ' returns with nothing set.
        For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            x11 = myGlobalData.vPozicProtivnik20(i, 0)
            y11 = myGlobalData.vPozicProtivnik20(i, 1)
            x27 = myGlobalData.vPozicProtivnik20(i, 3)
            x24 = myGlobalData.vPozicProtivnik20(i, 4)
            x15 = myGlobalData.vPozicProtivnik20(i, 5)

            ' Only rows that pass fPosRoundPos on columns 0 and 1, and whose column 1 gives False
            ' from fAdvantage_prize_4Z, are tried. VB And does not short-circuit, so both calls
            ' run even when the first is False; the same holds for every And/Or test below.
            If myGlobalData.f2.fPosRoundPos(x11, y11) = True And myGlobalData.f2.fAdvantage_prize_4Z(y11) = False Then
                ' The table-30 row serves only as a presence test: only its column 0 is read. If
                ' several rows have column 0 equal to x11, the whole inner search runs once per
                ' such row.
                For j = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    yI = myGlobalData.vPozicProtivnik30(j, 0)
                    Select Case yI
                        Case x11
                            ' Table-13 rows take part when x11 appears in any of columns 0, 3, 4
                            ' or 5. The Select Case sends every other row to nextstep3, which sits
                            ' just before this loop's Next and so acts as a continue.
                            For j2 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                                yI = myGlobalData.vPozicProtivnik13(j2, 0)
                                y13 = myGlobalData.vPozicProtivnik13(j2, 3)
                                y14 = myGlobalData.vPozicProtivnik13(j2, 4)
                                y15 = myGlobalData.vPozicProtivnik13(j2, 5)
                                Select Case x11
                                    Case yI, y13, y14, y15
                                        'ok
                                    Case Else
                                        GoTo nextstep3
                                End Select
                                xI = myGlobalData.vPozicProtivnik13(j2, 0)
                                x13 = myGlobalData.vPozicProtivnik13(j2, 3)
                                x14 = myGlobalData.vPozicProtivnik13(j2, 4)
                                x12 = myGlobalData.vPozicProtivnik13(j2, 5)
                                ' Columns 8 and 9 of the table-13 row are tested next; both must
                                ' give False from fAdvantage_prize_4Z.
                                y24 = myGlobalData.vPozicProtivnik13(j2, 8)
                                y12 = myGlobalData.vPozicProtivnik13(j2, 9)

                                If myGlobalData.f2.fAdvantage_prize_4Z(y24) = False And myGlobalData.f2.fAdvantage_prize_4Z(y12) = False Then
                                    ' The if-chain finds which of columns 0, 3, 4 and 5 holds x11
                                    ' and copies the other three into x20, y20 and y27, in column
                                    ' order. Example: column 0 = 5, column 3 = 9, column 4 = 2,
                                    ' column 5 = 7 and x11 = 9 give x20 = 5, y20 = 2, y27 = 7. The
                                    ' Select Case above guarantees a match, so Flag_11B is always
                                    ' 1 afterwards. If x11 occurs twice, the earliest column wins.
                                    Flag_11B = 0
                                    If Flag_11B = 0 Then
                                        If x11 = yI Then
                                            x20 = y13
                                            y20 = y14
                                            y27 = y15
                                            Flag_11B = 1
                                        End If
                                    End If
                                    If Flag_11B = 0 Then
                                        If x11 = y13 Then
                                            x20 = yI
                                            y20 = y14
                                            y27 = y15
                                            Flag_11B = 1
                                        End If
                                    End If
                                    If Flag_11B = 0 Then
                                        If x11 = y14 Then
                                            x20 = yI
                                            y20 = y13
                                            y27 = y15
                                            Flag_11B = 1
                                        End If
                                    End If
                                    If Flag_11B = 0 Then
                                        If x11 = y15 Then
                                            x20 = yI
                                            y20 = y13
                                            y27 = y14
                                            Flag_11B = 1
                                        End If
                                    End If
                                    If Flag_11B = 1 Then
                                        If True Then
                                            ' Second level: table-15 rows whose column 0 is any of
                                            ' the three siblings x20, y20 or y27; all other rows
                                            ' jump to nextstep2.
                                            For i4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                yI = myGlobalData.vPozicProtivnik15(i4, 0)
                                                Select Case yI
                                                    Case x20, y20
                                                        'ok
                                                    Case y27
                                                        'ok
                                                    Case Else
                                                        GoTo nextstep2
                                                End Select
                                                ' Columns are not read in order: y31 comes from
                                                ' column 6, x32 from column 7, y32 from column 3 and
                                                ' x33 from column 8. y32 is kept for the table-27
                                                ' filter further down.
                                                x30 = myGlobalData.vPozicProtivnik15(i4, 0)
                                                y30 = myGlobalData.vPozicProtivnik15(i4, 1)
                                                x31 = myGlobalData.vPozicProtivnik15(i4, 2)
                                                y31 = myGlobalData.vPozicProtivnik15(i4, 6)
                                                x32 = myGlobalData.vPozicProtivnik15(i4, 7)
                                                y32 = myGlobalData.vPozicProtivnik15(i4, 3)
                                                x33 = myGlobalData.vPozicProtivnik15(i4, 8)
                                                ' VB binds And tighter than Or, so the bracket
                                                ' passes when Protivnik is "0", or when it is "+"
                                                ' and column 8 is 0; any other Protivnik value
                                                ' rejects every row. Columns 2, 1, 6 and 7 must then
                                                ' all give False from fAdvantage_prize_4Z.
                                                If (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And x33 = 0) And myGlobalData.f2.fAdvantage_prize_4Z(x31) = False And _
                                                    myGlobalData.f2.fAdvantage_prize_4Z(y30) = False And myGlobalData.f2.fAdvantage_prize_4Z(y31) = False And _
                                                    myGlobalData.f2.fAdvantage_prize_4Z(x32) = False Then
                                                    ' Drops the matched value yI from x20, y20 and y27
                                                    ' and keeps the other two, in that order, as x21 and
                                                    ' y21. Example: x20 = 5, y20 = 2, y27 = 7 and yI = 2
                                                    ' give x21 = 5, y21 = 7. Flag_15 is always 1
                                                    ' afterwards, since the Select Case admitted only
                                                    ' those three values.
                                                    Flag_15 = 0
                                                    If Flag_15 = 0 Then
                                                        If yI = x20 Then
                                                            x21 = y20
                                                            y21 = y27
                                                            Flag_15 = 1
                                                        End If
                                                    End If
                                                    If Flag_15 = 0 Then
                                                        If yI = y20 Then
                                                            x21 = x20
                                                            y21 = y27
                                                            Flag_15 = 1
                                                        End If
                                                    End If
                                                    If Flag_15 = 0 Then
                                                        If yI = y27 Then
                                                            x21 = x20
                                                            y21 = y20
                                                            Flag_15 = 1
                                                        End If
                                                    End If
                                                    If Flag_15 = 1 Then
                                                        If True Then
                                                            ' Third level: table-27 rows whose column 0 is x21
                                                            ' or y21, that is, one of the two table-13 siblings
                                                            ' not used at the second level.
                                                            For j4 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                yI = myGlobalData.vPozicProtivnik27(j4, 0)
                                                                Select Case yI
                                                                    Case x21, y21
                                                                        'ok
                                                                    Case Else
                                                                        GoTo nextstep4
                                                                End Select
                                                                x40 = myGlobalData.vPozicProtivnik27(j4, 0)
                                                                y40 = myGlobalData.vPozicProtivnik27(j4, 1)
                                                                x41 = myGlobalData.vPozicProtivnik27(j4, 2)
                                                                y41 = myGlobalData.vPozicProtivnik27(j4, 3)
                                                                x42 = myGlobalData.vPozicProtivnik27(j4, 4)
                                                                ' Both column 3 and column 4 of the table-27 row
                                                                ' must differ from column 3 of the table-15 row
                                                                ' (y32). A row holding that value in either place
                                                                ' falls through to nextstep4 without a jump.
                                                                If Not y41 = y32 Then
                                                                    If Not x42 = y32 Then
                                                                        ' x22 receives whichever of x21 and y21 this row did
                                                                        ' not match. Flag_27 always ends at 1, because the
                                                                        ' Select Case admitted only those two values.
                                                                        Flag_27 = 0
                                                                        If Flag_27 = 0 Then
                                                                            If yI = x21 Then
                                                                                x22 = y21
                                                                                Flag_27 = 1
                                                                            End If
                                                                        End If
                                                                        If Flag_27 = 0 Then
                                                                            If yI = y21 Then
                                                                                x22 = x21
                                                                                Flag_27 = 1
                                                                            End If
                                                                        End If
                                                                        If Flag_27 = 1 Then
                                                                            If True Then
                                                                                ' Fourth level: table-24 rows whose column 0 is
                                                                                ' column 1 or column 2 of the table-27 row (y40 or
                                                                                ' x41), not the x21/y21 values used for the table-27
                                                                                ' match.
                                                                                For j3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                    yI = myGlobalData.vPozicProtivnik24(j3, 0)
                                                                                    Select Case yI
                                                                                        Case y40, x41
                                                                                            'ok
                                                                                        Case Else
                                                                                            GoTo nextstep5
                                                                                    End Select
                                                                                    ' The table-24 columns are remapped: x50 = column 1,
                                                                                    ' y50 = column 4, x51 = column 5, y51 = column 2,
                                                                                    ' x52 = column 3, y52 = column 0.
                                                                                    x50 = myGlobalData.vPozicProtivnik24(j3, 1)
                                                                                    y50 = myGlobalData.vPozicProtivnik24(j3, 4)
                                                                                    x51 = myGlobalData.vPozicProtivnik24(j3, 5)
                                                                                    y51 = myGlobalData.vPozicProtivnik24(j3, 2)
                                                                                    x52 = myGlobalData.vPozicProtivnik24(j3, 3)
                                                                                    y52 = myGlobalData.vPozicProtivnik24(j3, 0)
                                                                                    ' Rejects the row when its columns 2 and 3 hold the
                                                                                    ' same pair as columns 3 and 4 of the table-27 row,
                                                                                    ' in either order; And binds tighter than Or, so
                                                                                    ' this reads as (a And b) Or (c And d). Example: y41
                                                                                    ' = 4 and x42 = 6 reject a row with columns 2 and 3
                                                                                    ' equal to 6 and 4, but accept 6 and 3.
                                                                                    If y51 = y41 And x52 = x42 Or y51 = x42 And x52 = y41 Then
                                                                                        'false
                                                                                    Else
                                                                                        ' Columns 1, 4 and 5 of the table-24 row must all
                                                                                        ' give False from fAdvantage_prize_4Z.
                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(x50) = False And myGlobalData.f2.fAdvantage_prize_4Z(y50) = False And myGlobalData.f2.fAdvantage_prize_4Z(x51) = False Then
                                                                                            ' x23 becomes the partner of the matched value. With
                                                                                            ' y40 = 3 and x41 = 8, a row whose column 0 is 3
                                                                                            ' gives x23 = 8, and one whose column 0 is 8 gives
                                                                                            ' x23 = 3. Flag_24 is always 1 here because of the
                                                                                            ' Select Case above.
                                                                                            Flag_24 = 0
                                                                                            If Flag_24 = 0 Then
                                                                                                If yI = y40 Then
                                                                                                    x23 = x41
                                                                                                    Flag_24 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If Flag_24 = 0 Then
                                                                                                If yI = x41 Then
                                                                                                    x23 = y40
                                                                                                    Flag_24 = 1
                                                                                                End If
                                                                                            End If
                                                                                            If Flag_24 = 1 Then
                                                                                                If True Then
                                                                                                    ' Fifth level: table-12 rows whose column 0 equals
                                                                                                    ' that partner x23; others jump to nextstep6.
                                                                                                    For j1 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                                                                                        yI = myGlobalData.vPozicProtivnik12(j1, 0)
                                                                                                        Select Case yI
                                                                                                            Case x23
                                                                                                                'ok
                                                                                                            Case Else
                                                                                                                GoTo nextstep6
                                                                                                        End Select
                                                                                                        x60 = myGlobalData.vPozicProtivnik12(j1, 0)
                                                                                                        y60 = myGlobalData.vPozicProtivnik12(j1, 1)
                                                                                                        x61 = myGlobalData.vPozicProtivnik12(j1, 2)
                                                                                                        y61 = myGlobalData.vPozicProtivnik12(j1, 3)
                                                                                                        x62 = myGlobalData.vPozicProtivnik12(j1, 4)
                                                                                                        y62 = myGlobalData.vPozicProtivnik12(j1, 5)
                                                                                                        ' Columns 4 and 5 of the table-12 row must give
                                                                                                        ' False from fAdvantage_prize_4Z before the last
                                                                                                        ' level is tried.
                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(x62) = False And myGlobalData.f2.fAdvantage_prize_4Z(y62) = False Then
                                                                                                            ' Sixth level returns to table 20 with its own index
                                                                                                            ' i1, so i and x11 stay untouched. Only rows whose
                                                                                                            ' column 0 is one of columns 1, 2 or 3 of the
                                                                                                            ' table-12 row take part. The candidate's own row
                                                                                                            ' can match here too if x11 is among those values.
                                                                                                            For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                                yI = myGlobalData.vPozicProtivnik20(i1, 0)
                                                                                                                Select Case yI
                                                                                                                    Case y60, x61
                                                                                                                        'ok
                                                                                                                    Case y61
                                                                                                                        'ok
                                                                                                                    Case Else
                                                                                                                        GoTo nextstep7
                                                                                                                End Select
                                                                                                                x70 = myGlobalData.vPozicProtivnik20(i1, 0)
                                                                                                                y70 = myGlobalData.vPozicProtivnik20(i1, 1)
                                                                                                                x71 = myGlobalData.vPozicProtivnik20(i1, 3)
                                                                                                                y71 = myGlobalData.vPozicProtivnik20(i1, 4)
                                                                                                                x72 = myGlobalData.vPozicProtivnik20(i1, 5)
                                                                                                                ' The same fPosRoundPos and fAdvantage_prize_4Z
                                                                                                                ' tests that the outer loop applies to x11 are
                                                                                                                ' applied to this row's columns 0 and 1.
                                                                                                                If myGlobalData.f2.fPosRoundPos(x70, y70) = True And myGlobalData.f2.fAdvantage_prize_4Z(y70) = False Then
                                                                                                                    ' x25 and y25 are the two of y60, x61 and y61 that
                                                                                                                    ' this row did not match, kept in that order.
                                                                                                                    ' Example: y60 = 1, x61 = 4, y61 = 9 and yI = 4 give
                                                                                                                    ' x25 = 1, y25 = 9.
                                                                                                                    Flag_12 = 0
                                                                                                                    If Flag_12 = 0 Then
                                                                                                                        If yI = y60 Then
                                                                                                                            x25 = x61
                                                                                                                            y25 = y61
                                                                                                                            Flag_12 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If Flag_12 = 0 Then
                                                                                                                        If yI = x61 Then
                                                                                                                            x25 = y60
                                                                                                                            y25 = y61
                                                                                                                            Flag_12 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If Flag_12 = 0 Then
                                                                                                                        If yI = y61 Then
                                                                                                                            x25 = y60
                                                                                                                            y25 = x61
                                                                                                                            Flag_12 = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If Flag_12 = 1 Then
                                                                                                                        ' Success requires both leftover values to give
                                                                                                                        ' False from fAdvantage_prize_4Z and
                                                                                                                        ' fCourseIsResolved_2(x11, 2) to return True. Only
                                                                                                                        ' x11 is stored, never a value from the inner rows,
                                                                                                                        ' and Return leaves the whole method. If
                                                                                                                        ' fCourseIsResolved_2 returns False, the loops keep
                                                                                                                        ' going and may call it again for the same x11
                                                                                                                        ' through another chain.
                                                                                                                        If myGlobalData.f2.fAdvantage_prize_4Z(x25) = False And myGlobalData.f2.fAdvantage_prize_4Z(y25) = False Then
                                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(x11, 2) Then
                                                                                                                                myGlobalData.vPozicIgrok = x11
                                                                                                                                vFlag3 = 1
                                                                                                                                Return
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
' Rows rejected by the table-20 Select Case land here and the loop moves to the next i1 row.
nextstep7:
                                                                                                            Next
                                                                                                        End If
nextstep6:
                                                                                                    Next
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
' Labels are local to their procedure in VB, so nextstep5 here does not clash with the label of
' the same name in the second method.
nextstep5:
                                                                                Next
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
nextstep4:
                                                            Next
                                                        End If
                                                    End If
                                                End If
nextstep2:
                                            Next
                                        End If
                                    End If
                                End If
nextstep3:
                            Next
                    End Select
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Searches, only when Protivnik is "0", for a chain table 20 -&gt; table 24 -&gt; table 24
    ''' -&gt; table 15 -&gt; table 24 whose shared values line up. On success it stores n1, column 0
    ''' of the second table-24 row (equal to column 1 of the first), rather than the table-20
    ''' candidate. The first chain for which fCourseIsResolved_2(n1, 2) returns True ends the method
    ''' through Exit Sub.
    ''' </summary>
    Private Sub fProtection_14Z_13_Plus_13_23_Plus_23_12_Plus_12_33()
        'Cеребряные друзья: З13
        'Чёрный друг: 11Б-4  33-3  З14-3
        'Защита от к/р: З13-4 23-4 12-4
        Dim x11, y11, x13, y13, x14, y14, x12, y12, x23, y23, x33, y33, x24, _
            y24 As Integer
        Dim x15, y15, x16, y16, x34 As Integer
        Dim x4, x5, y5, x6, y6 As Integer
        Dim x1, x2, y2, x3, y3 As Integer
        Dim Flag_14 As Integer
        Dim Flag_11B As Integer
        Dim Flag_15 As Integer

        Dim i, j, j2, j4, j3, n, n1, n2 As Integer

        ' For any other Protivnik value the method does nothing and leaves vPozicIgrok and vFlag3
        ' as they were.
        If myGlobalData.Protivnik = "0" Then
            For i = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                x11 = myGlobalData.vPozicProtivnik20(i, 0)
                y11 = myGlobalData.vPozicProtivnik20(i, 1)
                y14 = myGlobalData.vPozicProtivnik20(i, 3)
                x23 = myGlobalData.vPozicProtivnik20(i, 4)
                y12 = myGlobalData.vPozicProtivnik20(i, 5)

                ' Same candidate filter as the first method: fPosRoundPos on columns 0 and 1, and
                ' False from fAdvantage_prize_4Z for column 1.
                If myGlobalData.f2.fPosRoundPos(x11, y11) = True And myGlobalData.f2.fAdvantage_prize_4Z(y11) = False Then
                    ' First table-24 row: column 0 must equal x11. Its column 1 (x13) selects the
                    ' next row. Columns 2 and 3 (y23, y33) form a pair that must recur later, and
                    ' columns 4 and 5 (x24, y24) form a pair that must not.
                    For j = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        x1 = myGlobalData.vPozicProtivnik24(j, 0)
                        If x1 = x11 Then
                            x13 = myGlobalData.vPozicProtivnik24(j, 1)
                            x24 = myGlobalData.vPozicProtivnik24(j, 4)
                            y24 = myGlobalData.vPozicProtivnik24(j, 5)
                            y23 = myGlobalData.vPozicProtivnik24(j, 2)
                            y33 = myGlobalData.vPozicProtivnik24(j, 3)
                            n = myGlobalData.vPozicProtivnik24(j, 0)
                            If True Then
                                ' Second table-24 row: the one whose column 0 equals column 1 of
                                ' the first row. n1 keeps that column-0 value, and it is what the
                                ' method finally stores.
                                For j2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                    x1 = myGlobalData.vPozicProtivnik24(j2, 0)
                                    If x1 = x13 Then
                                        y13 = myGlobalData.vPozicProtivnik24(j2, 1)
                                        x2 = myGlobalData.vPozicProtivnik24(j2, 4)
                                        y2 = myGlobalData.vPozicProtivnik24(j2, 5)
                                        x14 = myGlobalData.vPozicProtivnik24(j2, 2)
                                        y14 = myGlobalData.vPozicProtivnik24(j2, 3)
                                        n1 = myGlobalData.vPozicProtivnik24(j2, 0)
                                        ' Rejects the second row when its columns 4 and 5 repeat
                                        ' the first row's columns 4 and 5 in either order.
                                        ' Example: a first row with 7 and 2 rejects 2, 7 and 7, 2,
                                        ' but not 7, 3.
                                        If x2 = y24 And y2 = x24 Or x2 = x24 And y2 = y24 Then
                                            'false
                                        Else
                                            ' Requires the opposite for columns 2 and 3: they must
                                            ' hold the same two values as the first row's columns
                                            ' 2 and 3, in either order. So 5 and 8 in the first
                                            ' row accept 8, 5 or 5, 8 here.
                                            If y14 = y23 And x14 = y33 Or y14 = y33 And x14 = y23 Then
                                                ' Table-15 rows whose column 0 equals column 1 of
                                                ' the second table-24 row (y13).
                                                For j4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                    x1 = myGlobalData.vPozicProtivnik15(j4, 0)
                                                    If x1 = y13 Then
                                                        x15 = myGlobalData.vPozicProtivnik15(j4, 0)
                                                        y15 = myGlobalData.vPozicProtivnik15(j4, 1)
                                                        x33 = myGlobalData.vPozicProtivnik15(j4, 2)
                                                        x16 = myGlobalData.vPozicProtivnik15(j4, 6)
                                                        y16 = myGlobalData.vPozicProtivnik15(j4, 7)
                                                        x34 = myGlobalData.vPozicProtivnik15(j4, 3)
                                                        ' Column 3 of the table-15 row (x34) must differ
                                                        ' from every value of the shared pair, and columns 6
                                                        ' and 7 must give False from fAdvantage_prize_4Z.
                                                        If Not x34 = y23 And Not x34 = y33 And Not x34 = x14 And Not x34 = y14 And _
                                                            myGlobalData.f2.fAdvantage_prize_4Z(x16) = False And myGlobalData.f2.fAdvantage_prize_4Z(y16) = False Then
                                                            ' Third table-24 row: column 0 must be column 1 or
                                                            ' column 2 of the table-15 row (y15 or x33). Other
                                                            ' rows jump to nextstep5, the last statement before
                                                            ' this loop's Next.
                                                            For j3 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                x1 = myGlobalData.vPozicProtivnik24(j3, 0)
                                                                Select Case x1
                                                                    Case y15, x33
                                                                        'ok
                                                                    Case Else
                                                                        GoTo nextstep5
                                                                End Select
                                                                x4 = myGlobalData.vPozicProtivnik24(j3, 1)
                                                                x5 = myGlobalData.vPozicProtivnik24(j3, 4)
                                                                y5 = myGlobalData.vPozicProtivnik24(j3, 5)
                                                                x6 = myGlobalData.vPozicProtivnik24(j3, 2)
                                                                y6 = myGlobalData.vPozicProtivnik24(j3, 3)
                                                                n2 = myGlobalData.vPozicProtivnik24(j3, 0)
                                                                ' Rejects the row when its columns 2 and 3 equal the
                                                                ' shared pair in either order; after the check
                                                                ' above, (y23, y33) and (x14, y14) hold the same two
                                                                ' values.
                                                                If x6 = y23 And y6 = y33 Or x6 = y33 And y6 = y23 Or x6 = x14 And y6 = y14 Or x6 = y14 And y6 = x14 Or x6 = x14 And y6 = y14 Or x6 = y14 And y6 = x14 Then
                                                                    'false
                                                                Else
                                                                    ' Neither column 2 nor column 3 may equal x34, and
                                                                    ' columns 1, 4 and 5 must give False from
                                                                    ' fAdvantage_prize_4Z.
                                                                    If Not x6 = x34 And Not y6 = x34 And myGlobalData.f2.fAdvantage_prize_4Z(x4) = False And myGlobalData.f2.fAdvantage_prize_4Z(x5) = False And myGlobalData.f2.fAdvantage_prize_4Z(y5) = False Then
                                                                        ' y3 is whichever of y15 and x33 the row's column 0
                                                                        ' did not match. Flag_14 is always 1, because the
                                                                        ' Select Case admitted only those two values.
                                                                        Flag_14 = 0
                                                                        If Flag_14 = 0 Then
                                                                            If x1 = y15 Then
                                                                                y3 = x33
                                                                                Flag_14 = 1
                                                                            End If
                                                                        End If
                                                                        If Flag_14 = 0 Then
                                                                            If x1 = x33 Then
                                                                                y3 = y15
                                                                                Flag_14 = 1
                                                                            End If
                                                                        End If
                                                                        If Flag_14 = 1 Then
                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(y3) = True Then
                                                                                ' Unlike the earlier links, this one can fail: x15,
                                                                                ' column 0 of the table-15 row, must also appear as
                                                                                ' column 4 or 5 of the first table-24 row. x3 is
                                                                                ' then the other value of that pair; for example,
                                                                                ' x24 = 6, y24 = 9 and x15 = 9 give x3 = 6. If x15
                                                                                ' is in neither column, Flag_11B stays 0 and the row
                                                                                ' is dropped.
                                                                                Flag_11B = 0
                                                                                If Flag_11B = 0 Then
                                                                                    If x24 = x15 Then
                                                                                        x3 = y24
                                                                                        Flag_11B = 1
                                                                                    End If
                                                                                End If
                                                                                If Flag_11B = 0 Then
                                                                                    If y24 = x15 Then
                                                                                        x3 = x24
                                                                                        Flag_11B = 1
                                                                                    End If
                                                                                End If
                                                                                If Flag_11B = 1 Then
                                                                                    If Not myGlobalData.f2.fAdvantage_prize_4Z(x3) = True Then
                                                                                        ' Likewise x11 must appear in column 4 or 5 of the
                                                                                        ' second table-24 row, and x12 takes the other
                                                                                        ' column. Otherwise Flag_15 stays 0 and this third
                                                                                        ' table-24 row is dropped.
                                                                                        Flag_15 = 0
                                                                                        If Flag_15 = 0 Then
                                                                                            If x2 = x11 Then
                                                                                                x12 = y2
                                                                                                Flag_15 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag_15 = 0 Then
                                                                                            If y2 = x11 Then
                                                                                                x12 = x2
                                                                                                Flag_15 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If Flag_15 = 1 Then
                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(x12) = True Then
                                                                                                ' Only now is fCourseIsResolved_2 asked about n1. On
                                                                                                ' True, n1 is stored, vFlag3 is set to 1 and Exit
                                                                                                ' Sub leaves all loops at once; on False the search
                                                                                                ' continues with the next row.
                                                                                                If myGlobalData.f2.fCourseIsResolved_2(n1, 2) Then
                                                                                                    myGlobalData.vPozicIgrok = n1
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
                                                                End If
nextstep5:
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
                    Next
                End If
            Next
        End If

    End Sub
End Class
