' Searches global position tables for a value to store in myGlobalData.vPozicIgrok by following a
' chain of row lookups through tables 20, 15, 12, 24 and 27, then back to 15. At each level a row
' is kept only when its column 0 equals a value taken from the row kept one level above, and only
' when a set of its values passes checks on myGlobalData.f2. The first chain that passes every
' test stores the column 0 of its 24 row in vPozicIgrok, sets vFlag3 to 1 and leaves at once; if
' no chain passes, neither field is written. The argument n picks the branch: 2 searches the Igrok
' tables while Igrok is "0", 1 searches the Protivnik tables while Protivnik is "0", and any other
' n does nothing. The tables and their vNum row counts must be filled before the call.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Modulator

Partial Public Class myPriv1

    '==== стратегия 1 =====
    Private Sub fCombo188(ByVal n As Integer)
        ' i2 and i4 first take whichever value of the 15 row did not key the 12 row, then are
        ' overwritten with the two 12-row values that did not key the 24 row; i3 marks that the 24
        ' row matched one of the three 12-row values.
        Dim i2, i3, i4 As Integer

        '==== предпосылка =====
        If n = 2 Then

            ' The n = 2 search runs only when Igrok holds "0", which is also a value the Or clause
            ' of the final test at the bottom of this branch accepts.
            If myGlobalData.Igrok = "0" Then
                ' Rows of table 20 are tried in index order, so the lowest-indexed row that leads
                ' to a passing chain decides the result; a row count of 0 skips the branch
                ' entirely.
                For i1 = 0 To myGlobalData.vNumPozicIgrok20 - 1

                    Dim kL0, kP0, kM0, kPr0, kS0, kD0 As Integer

                    ' Columns 0, 1, 3, 4 and 5 of the table 20 row are read; kL0 keys the table 15
                    ' lookup and kP0 goes to the entry test below.
                    kL0 = myGlobalData.vPozicIgrok20(i1, 0)
                    kP0 = myGlobalData.vPozicIgrok20(i1, 1)
                    kM0 = myGlobalData.vPozicIgrok20(i1, 3)
                    kPr0 = myGlobalData.vPozicIgrok20(i1, 4)
                    kS0 = myGlobalData.vPozicIgrok20(i1, 5)

                    ' VB And does not short-circuit, so fAdvantage_loss runs even when
                    ' fPosRoundPos returns False; the row goes on only when the first call returns
                    ' True and the second returns False.
                    If (myGlobalData.f2.fPosRoundPos(kL0, kP0) = True) And (myGlobalData.f2.fAdvantage_loss(kP0) = False) Then

                        ' Every table 15 row is scanned, and each one whose column 0 equals kL0 is
                        ' followed in turn, so several rows can hang off one table 20 row.
                        For i15 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                            Dim kL15 As Integer = myGlobalData.vPozicIgrok15(i15, 0)
                            Select Case kL15
                                ' A Select Case with one Case value behaves as a plain equality
                                ' test on kL15.
                                Case kL0

                                    ' Table 15 uses its own column layout: columns 1 and 2 give
                                    ' the two values that key table 12, column 3 gives kS15, which
                                    ' later pair values must avoid, and columns 6 and 7 give the
                                    ' pair screened just below.
                                    Dim kL15_0 As Integer = myGlobalData.vPozicIgrok15(i15, 0)
                                    Dim kP As Integer = myGlobalData.vPozicIgrok15(i15, 1)
                                    Dim kM15 As Integer = myGlobalData.vPozicIgrok15(i15, 2)
                                    Dim kD15 As Integer = myGlobalData.vPozicIgrok15(i15, 6)
                                    Dim kK15 As Integer = myGlobalData.vPozicIgrok15(i15, 7)
                                    Dim kS15 As Integer = myGlobalData.vPozicIgrok15(i15, 3)

                                    ' This pair is screened with fAdvantage_loss_2 rather than
                                    ' fAdvantage_loss; both calls must return False for the row to
                                    ' go on.
                                    If (myGlobalData.f2.fAdvantage_loss_2(kD15) = False) And (myGlobalData.f2.fAdvantage_loss_2(kK15) = False) Then

                                        For i12 = 0 To myGlobalData.vNumPozicIgrok12 - 1
                                            Dim kL12 As Integer = myGlobalData.vPozicIgrok12(i12, 0)
                                            Select Case kL12
                                                ' A table 12 row qualifies when its column 0 equals
                                                ' either kP or kM15; with kP = 5 and kM15 = 9, rows
                                                ' keyed 5 or 9 are followed and all others are
                                                ' skipped.
                                                Case kP, kM15

                                                    Dim kL12_1 As Integer = myGlobalData.vPozicIgrok12(i12, 0)
                                                    ' Columns 1, 2 and 3 of the 12 row are the three
                                                    ' values that key the table 24 lookup; columns 4 and
                                                    ' 5 are screened just below.
                                                    Dim kP12 As Integer = myGlobalData.vPozicIgrok12(i12, 1)
                                                    Dim kM12 As Integer = myGlobalData.vPozicIgrok12(i12, 2)
                                                    Dim kD12 As Integer = myGlobalData.vPozicIgrok12(i12, 3)
                                                    Dim kPr12 As Integer = myGlobalData.vPozicIgrok12(i12, 4)
                                                    Dim kS12 As Integer = myGlobalData.vPozicIgrok12(i12, 5)

                                                    ' Both screened columns must make fAdvantage_loss
                                                    ' return False.
                                                    If (myGlobalData.f2.fAdvantage_loss(kPr12) = False) And (myGlobalData.f2.fAdvantage_loss(kS12) = False) Then

                                                        ' i2 is reset for each 12 row so that only one of
                                                        ' the two tests below fires. Example: kP = 5, kM15 =
                                                        ' 9, kL12 = 9; the first test fails, the second sets
                                                        ' i4 = 5 and i2 = 1. If kP equals kM15, only the
                                                        ' first test fires and i4 = kM15.
                                                        i2 = 0

                                                        If i2 = 0 Then
                                                            If kL12 = kP Then
                                                                i4 = kM15
                                                                i2 = 1
                                                            End If
                                                        End If


                                                        If i2 = 0 Then
                                                            If kL12 = kM15 Then
                                                                i4 = kP
                                                                i2 = 1
                                                            End If
                                                        End If


                                                        ' Every row that reaches this point has i2 = 1,
                                                        ' because the Case above matched kL12 to kP or kM15.
                                                        If i2 = 1 Then
                                                            If True Then

                                                                ' Table 24 is scanned once for each surviving 12
                                                                ' row.
                                                                For i24 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                    Dim kL24 As Integer = myGlobalData.vPozicIgrok24(i24, 0)
                                                                    Select Case kL24
                                                                        ' A 24 row is followed when its column 0 equals any
                                                                        ' of the three 12-row values kP12, kM12 or kD12.
                                                                        Case kP12, kM12, kD12

                                                                            ' Columns 2 and 3 of the 24 row form the pair kD24
                                                                            ' and kK24, compared against kS15 here and against
                                                                            ' table 27 later; column 0 is kept as kL24_1, the
                                                                            ' candidate that may end up in vPozicIgrok.
                                                                            Dim kP24 As Integer = myGlobalData.vPozicIgrok24(i24, 1)
                                                                            Dim kPr24 As Integer = myGlobalData.vPozicIgrok24(i24, 4)
                                                                            Dim kS24 As Integer = myGlobalData.vPozicIgrok24(i24, 5)
                                                                            Dim kD24 As Integer = myGlobalData.vPozicIgrok24(i24, 2)
                                                                            Dim kK24 As Integer = myGlobalData.vPozicIgrok24(i24, 3)
                                                                            Dim kL24_1 As Integer = myGlobalData.vPozicIgrok24(i24, 0)

                                                                            ' The 24 row is dropped if either pair value equals
                                                                            ' kS15 from the first 15 row, or if any of columns
                                                                            ' 1, 4 and 5 makes fAdvantage_loss return True.
                                                                            If (kD24 <> kS15) And (kK24 <> kS15) _
                                                                                And (myGlobalData.f2.fAdvantage_loss(kP24) = False) _
                                                                            And (myGlobalData.f2.fAdvantage_loss(kPr24) = False) _
                                                                            And (myGlobalData.f2.fAdvantage_loss(kS24) = False) Then

                                                                                ' Same first-match pattern as for i2: i3 marks the
                                                                                ' match and i2, i4 receive the two 12-row values
                                                                                ' that did not key this row. Example: kP12 = 4, kM12
                                                                                ' = 8, kD12 = 11 and kL24 = 8; the first test fails,
                                                                                ' the second gives i2 = 4 and i4 = 11, and the third
                                                                                ' is skipped.
                                                                                i3 = 0
                                                                                If i3 = 0 Then
                                                                                    If kL24 = kP12 Then
                                                                                        i3 = 1
                                                                                        i2 = kM12
                                                                                        i4 = kD12
                                                                                    End If
                                                                                End If
                                                                                If i3 = 0 Then
                                                                                    If kL24 = kM12 Then
                                                                                        i3 = 1
                                                                                        i2 = kP12
                                                                                        i4 = kD12
                                                                                    End If
                                                                                End If
                                                                                If i3 = 0 Then
                                                                                    If kL24 = kD12 Then
                                                                                        i3 = 1
                                                                                        i2 = kP12
                                                                                        i4 = kM12
                                                                                    End If
                                                                                End If

                                                                                ' Every row that reaches here has i3 = 1, since the
                                                                                ' Case above already required one of the three
                                                                                ' matches.
                                                                                If i3 = 1 Then
                                                                                    If True Then
                                                                                        ' Table 27 rows are looked up with the same key as
                                                                                        ' the current 24 row.
                                                                                        For i27 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                                                            Dim kL27 As Integer = myGlobalData.vPozicIgrok27(i27, 0)
                                                                                            Select Case kL27
                                                                                                Case kL24_1
                                                                                                    ' Table 27 keeps its pair in columns 3 and 4, and
                                                                                                    ' the values screened below in columns 1 and 2.
                                                                                                    Dim kD27 As Integer = myGlobalData.vPozicIgrok27(i27, 3)
                                                                                                    Dim kK27 As Integer = myGlobalData.vPozicIgrok27(i27, 4)
                                                                                                    Dim kPr27 As Integer = myGlobalData.vPozicIgrok27(i27, 2)
                                                                                                    Dim kP27 As Integer = myGlobalData.vPozicIgrok27(i27, 1)
                                                                                                    Dim kL27_1 As Integer = myGlobalData.vPozicIgrok27(i27, 0)

                                                                                                    ' A 27 row whose pair equals the 24 pair in either
                                                                                                    ' order takes the empty Then and is passed over.
                                                                                                    ' Example: kD24 = 3, kK24 = 7 with kD27 = 7, kK27 =
                                                                                                    ' 3 matches reversed, so that row goes no further;
                                                                                                    ' only 27 rows with a different pair reach the Else.
                                                                                                    If ((kD27 = kD24) And (kK27 = kK24)) Or ((kD27 = kK24) And (kK27 = kD24)) Then


                                                                                                    Else

                                                                                                        ' The 27 pair must also avoid kS15, and columns 1
                                                                                                        ' and 2 must both make fAdvantage_loss return False.
                                                                                                        If (kD27 <> kS15) And (kK27 <> kS15) _
And (myGlobalData.f2.fAdvantage_loss(kPr27) = False) _
And (myGlobalData.f2.fAdvantage_loss(kP27) = False) Then

                                                                                                            ' Table 15 is searched a second time, now keyed by
                                                                                                            ' the candidate kL24_1 instead of kL0, reading the
                                                                                                            ' same column layout as the first 15 lookup.
                                                                                                            For i15_1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                                Dim kL15_1 As Integer = myGlobalData.vPozicIgrok15(i15_1, 0)
                                                                                                                Select Case kL15_1
                                                                                                                    Case kL24_1
                                                                                                                        Dim kP15_1 As Integer = myGlobalData.vPozicIgrok15(i15_1, 1)
                                                                                                                        Dim kM15_1 As Integer = myGlobalData.vPozicIgrok15(i15_1, 2)
                                                                                                                        Dim kD15_1 As Integer = myGlobalData.vPozicIgrok15(i15_1, 6)
                                                                                                                        Dim kK15_1 As Integer = myGlobalData.vPozicIgrok15(i15_1, 7)
                                                                                                                        Dim kS15_1 As Integer = myGlobalData.vPozicIgrok15(i15_1, 3)
                                                                                                                        Dim kL15_11 As Integer = myGlobalData.vPozicIgrok15(i15_1, 0)

                                                                                                                        ' kS15_1 must differ from five earlier values: kS15
                                                                                                                        ' and both pair values of the 24 and 27 rows.
                                                                                                                        ' Example: kS15 = 2 with pairs (3, 7) and (5, 9); a
                                                                                                                        ' kS15_1 of 6 passes, 7 fails. Columns 1, 2, 6 and 7
                                                                                                                        ' are screened with fAdvantage_loss, not the _2
                                                                                                                        ' variant used on the first 15 row.
                                                                                                                        If (kS15_1 <> kS15) And (kS15_1 <> kD24) And (kS15_1 <> kK24) _
                                And (kS15_1 <> kD27) And (kS15_1 <> kK27) _
                                And (myGlobalData.f2.fAdvantage_loss(kM15_1) = False) _
                                And (myGlobalData.f2.fAdvantage_loss(kP15_1) = False) _
                                And (myGlobalData.f2.fAdvantage_loss(kD15_1) = False) _
                                And (myGlobalData.f2.fAdvantage_loss(kK15_1) = False) Then

                                                                                                                            ' Final gate: fCourseIsResolved_2 must return True
                                                                                                                            ' for the candidate and n, and then either Igrok is
                                                                                                                            ' "+" and fCheck_DangerousCagesAtDagger returns
                                                                                                                            ' False for the candidate, or Igrok is "0". Because
                                                                                                                            ' And and Or do not short-circuit, every call in
                                                                                                                            ' this expression runs.
                                                                                                                            If (myGlobalData.f2.fCourseIsResolved_2(kL24_1, n) = True) And ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(kL24_1) = False) _
                                                                                                            Or myGlobalData.Igrok = "0") Then
                                                                                                                                ' The result leaves only through shared state: the
                                                                                                                                ' candidate goes to vPozicIgrok and vFlag3, declared
                                                                                                                                ' outside this method, is set to 1.
                                                                                                                                myGlobalData.vPozicIgrok = kL24_1
                                                                                                                                vFlag3 = 1
                                                                                                                                ' Exit Sub ends all six nested loops at once, so no
                                                                                                                                ' later row is examined after a candidate is
                                                                                                                                ' accepted and the n = 1 branch is not reached.
                                                                                                                                Exit Sub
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
                                                                            End If
                                                                    End Select

                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If

                Next
            End If
        End If

        '==== предпосылка =====
        If n = 1 Then

            ' The n = 1 branch repeats the same chain on the Protivnik tables, with
            ' fAdvantage_prize_4Z in place of fAdvantage_loss and fAdvantage_prize_4Z_2 in place
            ' of fAdvantage_loss_2; it runs only while Protivnik holds "0".
            If myGlobalData.Protivnik = "0" Then
                ' As in the n = 2 branch, the lowest-indexed table 20 row that leads to a passing
                ' chain decides the result.
                For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                    Dim kL0, kP0, kM0, kPr0, kS0, kD0 As Integer

                    ' The same columns are read as in the Igrok branch; kL0 keys table 15 and kP0
                    ' goes to the entry test.
                    kL0 = myGlobalData.vPozicProtivnik20(i1, 0)
                    kP0 = myGlobalData.vPozicProtivnik20(i1, 1)
                    kM0 = myGlobalData.vPozicProtivnik20(i1, 3)
                    kPr0 = myGlobalData.vPozicProtivnik20(i1, 4)
                    kS0 = myGlobalData.vPozicProtivnik20(i1, 5)

                    ' Same entry rule as before: fPosRoundPos must return True and
                    ' fAdvantage_prize_4Z must return False for kP0, with both calls made
                    ' regardless.
                    If (myGlobalData.f2.fPosRoundPos(kL0, kP0) = True) And (myGlobalData.f2.fAdvantage_prize_4Z(kP0) = False) Then

                        ' Each Protivnik 15 row keyed by kL0 is followed in turn.
                        For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            Dim kL15 As Integer = myGlobalData.vPozicProtivnik15(i15, 0)
                            Select Case kL15
                                Case kL0

                                    Dim kL15_0 As Integer = myGlobalData.vPozicProtivnik15(i15, 0)
                                    ' Column layout matches the Igrok 15 table: 1 and 2 key table
                                    ' 12, 3 is kS15, and 6 and 7 form the screened pair.
                                    Dim kP As Integer = myGlobalData.vPozicProtivnik15(i15, 1)
                                    Dim kM15 As Integer = myGlobalData.vPozicProtivnik15(i15, 2)
                                    Dim kD15 As Integer = myGlobalData.vPozicProtivnik15(i15, 6)
                                    Dim kK15 As Integer = myGlobalData.vPozicProtivnik15(i15, 7)
                                    Dim kS15 As Integer = myGlobalData.vPozicProtivnik15(i15, 3)

                                    ' The pair from columns 6 and 7 is screened with the _2
                                    ' variant; both calls must return False.
                                    If (myGlobalData.f2.fAdvantage_prize_4Z_2(kD15) = False) And (myGlobalData.f2.fAdvantage_prize_4Z_2(kK15) = False) Then

                                        For i12 = 0 To myGlobalData.vNumPozicProtivnik12 - 1
                                            Dim kL12 As Integer = myGlobalData.vPozicProtivnik12(i12, 0)
                                            Select Case kL12
                                                ' A 12 row is followed when its column 0 equals
                                                ' either value taken from the 15 row.
                                                Case kP, kM15

                                                    Dim kL12_1 As Integer = myGlobalData.vPozicProtivnik12(i12, 0)
                                                    Dim kP12 As Integer = myGlobalData.vPozicProtivnik12(i12, 1)
                                                    Dim kM12 As Integer = myGlobalData.vPozicProtivnik12(i12, 2)
                                                    Dim kD12 As Integer = myGlobalData.vPozicProtivnik12(i12, 3)
                                                    Dim kPr12 As Integer = myGlobalData.vPozicProtivnik12(i12, 4)
                                                    Dim kS12 As Integer = myGlobalData.vPozicProtivnik12(i12, 5)

                                                    ' Columns 4 and 5 of the 12 row must both make
                                                    ' fAdvantage_prize_4Z return False.
                                                    If (myGlobalData.f2.fAdvantage_prize_4Z(kPr12) = False) And (myGlobalData.f2.fAdvantage_prize_4Z(kS12) = False) Then

                                                        ' Same selection as in the n = 2 branch: if kP and
                                                        ' kM15 are equal, only the first test fires and i4 =
                                                        ' kM15.
                                                        i2 = 0

                                                        If i2 = 0 Then
                                                            If kL12 = kP Then
                                                                i4 = kM15
                                                                i2 = 1
                                                            End If
                                                        End If


                                                        If i2 = 0 Then
                                                            If kL12 = kM15 Then
                                                                i4 = kP
                                                                i2 = 1
                                                            End If
                                                        End If


                                                        ' i2 is 1 for every row that reaches here, since the
                                                        ' Case required one of the two matches.
                                                        If i2 = 1 Then
                                                            If True Then

                                                                For i24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                    Dim kL24 As Integer = myGlobalData.vPozicProtivnik24(i24, 0)
                                                                    Select Case kL24
                                                                        ' A 24 row is followed when its column 0 equals
                                                                        ' kP12, kM12 or kD12.
                                                                        Case kP12, kM12, kD12

                                                                            Dim kP24 As Integer = myGlobalData.vPozicProtivnik24(i24, 1)
                                                                            Dim kPr24 As Integer = myGlobalData.vPozicProtivnik24(i24, 4)
                                                                            Dim kS24 As Integer = myGlobalData.vPozicProtivnik24(i24, 5)
                                                                            Dim kD24 As Integer = myGlobalData.vPozicProtivnik24(i24, 2)
                                                                            Dim kK24 As Integer = myGlobalData.vPozicProtivnik24(i24, 3)
                                                                            Dim kL24_1 As Integer = myGlobalData.vPozicProtivnik24(i24, 0)

                                                                            ' Same exclusion as before: neither pair value may
                                                                            ' equal kS15, and columns 1, 4 and 5 must all make
                                                                            ' fAdvantage_prize_4Z return False.
                                                                            If (kD24 <> kS15) And (kK24 <> kS15) _
                                                                            And (myGlobalData.f2.fAdvantage_prize_4Z(kP24) = False) _
                                                                            And (myGlobalData.f2.fAdvantage_prize_4Z(kPr24) = False) _
                                                                            And (myGlobalData.f2.fAdvantage_prize_4Z(kS24) = False) Then

                                                                                ' i3 marks which 12 value keyed the 24 row, and i2,
                                                                                ' i4 receive the other two, in the same order as the
                                                                                ' Igrok branch.
                                                                                i3 = 0
                                                                                If i3 = 0 Then
                                                                                    If kL24 = kP12 Then
                                                                                        i3 = 1
                                                                                        i2 = kM12
                                                                                        i4 = kD12
                                                                                    End If
                                                                                End If
                                                                                If i3 = 0 Then
                                                                                    If kL24 = kM12 Then
                                                                                        i3 = 1
                                                                                        i2 = kP12
                                                                                        i4 = kD12
                                                                                    End If
                                                                                End If
                                                                                If i3 = 0 Then
                                                                                    If kL24 = kD12 Then
                                                                                        i3 = 1
                                                                                        i2 = kP12
                                                                                        i4 = kM12
                                                                                    End If
                                                                                End If

                                                                                ' i3 is 1 for every row that reaches this test.
                                                                                If i3 = 1 Then
                                                                                    If True Then
                                                                                        ' Table 27 rows sharing the 24 row's key are
                                                                                        ' examined.
                                                                                        For i27 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                                                            Dim kL27 As Integer = myGlobalData.vPozicProtivnik27(i27, 0)
                                                                                            Select Case kL27
                                                                                                Case kL24_1
                                                                                                    Dim kD27 As Integer = myGlobalData.vPozicProtivnik27(i27, 3)
                                                                                                    Dim kK27 As Integer = myGlobalData.vPozicProtivnik27(i27, 4)
                                                                                                    Dim kPr27 As Integer = myGlobalData.vPozicProtivnik27(i27, 2)
                                                                                                    Dim kP27 As Integer = myGlobalData.vPozicProtivnik27(i27, 1)
                                                                                                    Dim kL27_1 As Integer = myGlobalData.vPozicProtivnik27(i27, 0)

                                                                                                    ' A 27 pair equal to the 24 pair in either order is
                                                                                                    ' passed over through the empty Then, exactly as in
                                                                                                    ' the Igrok branch.
                                                                                                    If ((kD27 = kD24) And (kK27 = kK24)) Or ((kD27 = kK24) And (kK27 = kD24)) Then

                                                                                                    Else

                                                                                                        ' The 27 pair must avoid kS15, and columns 1 and 2
                                                                                                        ' must make fAdvantage_prize_4Z return False.
                                                                                                        If (kD27 <> kS15) And (kK27 <> kS15) _
                        And (myGlobalData.f2.fAdvantage_prize_4Z(kPr27) = False) _
                        And (myGlobalData.f2.fAdvantage_prize_4Z(kP27) = False) Then

                                                                                                            ' The second 15 lookup is keyed by the candidate
                                                                                                            ' kL24_1.
                                                                                                            For i15_1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                                Dim kL15_1 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 0)
                                                                                                                Select Case kL15_1
                                                                                                                    Case kL24_1
                                                                                                                        Dim kP15_1 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 1)
                                                                                                                        Dim kM15_1 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 2)
                                                                                                                        Dim kD15_1 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 6)
                                                                                                                        Dim kK15_1 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 7)
                                                                                                                        Dim kS15_1 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 3)
                                                                                                                        Dim kL15_11 As Integer = myGlobalData.vPozicProtivnik15(i15_1, 0)

                                                                                                                        ' kS15_1 must differ from kS15 and from all four
                                                                                                                        ' pair values of the 24 and 27 rows, and columns 1,
                                                                                                                        ' 2, 6 and 7 must all make fAdvantage_prize_4Z
                                                                                                                        ' return False.
                                                                                                                        If (kS15_1 <> kS15) And (kS15_1 <> kD24) And (kS15_1 <> kK24) _
            And (kS15_1 <> kD27) And (kS15_1 <> kK27) _
            And (myGlobalData.f2.fAdvantage_prize_4Z(kM15_1) = False) _
            And (myGlobalData.f2.fAdvantage_prize_4Z(kP15_1) = False) _
            And (myGlobalData.f2.fAdvantage_prize_4Z(kD15_1) = False) _
            And (myGlobalData.f2.fAdvantage_prize_4Z(kK15_1) = False) Then

                                                                                                                            ' Unlike the n = 2 gate, this one also calls
                                                                                                                            ' fCourseIsResolved_2 with 2 as its second argument,
                                                                                                                            ' so the candidate must pass for both n = 1 and n =
                                                                                                                            ' 2. The Igrok test that follows reads Igrok, not
                                                                                                                            ' Protivnik, just as in the other branch.
                                                                                                                            If (myGlobalData.f2.fCourseIsResolved_2(kL24_1, n) = True) And (myGlobalData.f2.fCourseIsResolved_2(kL24_1, 2) = True) And ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(kL24_1) = False) _
                                        Or myGlobalData.Igrok = "0") Then
                                                                                                                                ' The accepted candidate is written to vPozicIgrok,
                                                                                                                                ' the same field the n = 2 branch sets, and vFlag3
                                                                                                                                ' is set to 1.
                                                                                                                                myGlobalData.vPozicIgrok = kL24_1
                                                                                                                                vFlag3 = 1
                                                                                                                                ' Leaving here skips all remaining rows; if no chain
                                                                                                                                ' passes, the method falls through both branches and
                                                                                                                                ' returns with vPozicIgrok and vFlag3 unchanged.
                                                                                                                                Exit Sub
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
                                                                            End If
                                                                    End Select

                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                            End Select
                                        Next
                                    End If
                            End Select
                        Next
                    End If

                Next
            End If
        End If

    End Sub
End Class
