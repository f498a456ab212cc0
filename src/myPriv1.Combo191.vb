' Searches the position tables in myGlobalData for one cell that completes a chain of linked rows,
' and on the first success writes that cell to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and
' returns at once. fCombo191 runs one of two mirrored searches chosen by n: n = 2 walks the Igrok
' tables and filters cells with fAdvantage_loss, n = 1 walks the Protivnik tables and filters with
' fAdvantage_prize_4Z. fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_13 walks
' only Protivnik tables, passing from a 20-row through the 30, 13, 20, 15 and 24 tables, and at
' each step the cells left over after the match become the keys for the next lookup. Neither
' method assigns to the tables or their vNumPozic counts, so both must be filled before either
' search runs. If no combination passes every check, neither method writes vPozicIgrok or vFlag3.
Partial Public Class myPriv1

    ''' <summary>
    ''' Nests four scans: each 24-row, then every 15-row sharing its column 0, then a second such
    ''' 15-row with a different column 3, then every 27-row keyed by a cell of the first 15-row.
    ''' Loops run in table order and the first combination that clears every check wins, so row
    ''' order in the tables decides which cell is reported. Any n other than 1 or 2 matches neither
    ''' block and the method returns without writing anything.
    ''' </summary>
    Private Sub fCombo191(ByVal n As Integer)
        ' The numbered variables hold single table cells. i5 is reused as the key of whichever row
        ' is being scanned, and i6, i7 and i8 are overwritten part way through, so each holds
        ' different data at different depths.
        Dim i1, i2, i3, i4 As Integer
        Dim i5, i6, i7, i8 As Integer
        Dim i9, i10, i11, i12 As Integer
        Dim i13, i14, i15, i16 As Integer
        Dim i17, i18, i19, i20 As Integer
        Dim i21, i22, i23, i24 As Integer
        Dim i25, i26, i27, i28 As Integer
        ' IPod1 and IPod2 record whether a first-match chain found its case, and IFlag1 holds the
        ' cell left over after that match.
        Dim IPod1, IPod2, IFlag1 As Integer
        ' Igrok side: the 24, 15 and 27 tables of Igrok, with every cell check done through
        ' fAdvantage_loss.
        If (n = 2) Then
            ' With a count of zero the upper bound is -1 and the loop body never runs.
            For i1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                i4 = myGlobalData.vPozicIgrok24(i1, 1)   'Pos Joker
                i8 = myGlobalData.vPozicIgrok24(i1, 4)  'Pos Joker
                i12 = myGlobalData.vPozicIgrok24(i1, 5)  'Pos Joker
                i16 = myGlobalData.vPozicIgrok24(i1, 2)  'Pos 2
                i20 = myGlobalData.vPozicIgrok24(i1, 3)   'Pos Joker
                ' Column 0 is the candidate cell: it is the key that links the 15-rows to this row
                ' and the value stored in vPozicIgrok on success.
                i24 = myGlobalData.vPozicIgrok24(i1, 0)
                ' Column 6 only matters when Igrok is "+", where it must be 0 for the row to
                ' qualify.
                i27 = myGlobalData.vPozicIgrok24(i1, 6)
                ' VB And does not short-circuit, so all three fAdvantage_loss calls run even when
                ' an earlier one already fails. Igrok "0" accepts any column 6, "+" needs column 6
                ' equal to 0, and any other Igrok value rejects every row.
                If (myGlobalData.f2.fAdvantage_loss(i4) = False) And _
                (myGlobalData.f2.fAdvantage_loss(i8) = False) And _
                (myGlobalData.f2.fAdvantage_loss(i12) = False) And _
                ((myGlobalData.Igrok = "0") Or (myGlobalData.Igrok = "+" And i27 = 0)) Then

                    ' The Select Case with a single Case acts as an equality filter: only 15-rows
                    ' whose column 0 equals i24 go on.
                    For i2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        i5 = myGlobalData.vPozicIgrok15(i2, 0)
                        Select Case i5
                            Case i24
                                ' i6 holds column 0 here, but the IPod2 chain assigns it again
                                ' before i6 is ever tested.
                                i6 = myGlobalData.vPozicIgrok15(i2, 0)
                                i9 = myGlobalData.vPozicIgrok15(i2, 1)
                                i13 = myGlobalData.vPozicIgrok15(i2, 2)
                                i17 = myGlobalData.vPozicIgrok15(i2, 6)
                                i21 = myGlobalData.vPozicIgrok15(i2, 7)
                                ' Column 3 of this first 15-row tells it apart from the second
                                ' 15-row and also bars matching cells in columns 3 and 4 of the
                                ' 27-row.
                                i25 = myGlobalData.vPozicIgrok15(i2, 3)
                                If (myGlobalData.f2.fAdvantage_loss(i17) = False) And _
                                (myGlobalData.f2.fAdvantage_loss(i21) = False) Then

                                    ' The second scan covers the same table again, the i2 row
                                    ' included. The i26 <> i25 test below rejects that row and any
                                    ' other row whose column 3 matches.
                                    For i3 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                        i5 = myGlobalData.vPozicIgrok15(i3, 0)
                                        Select Case i5
                                            Case i24
                                                i7 = myGlobalData.vPozicIgrok15(i3, 0)
                                                i10 = myGlobalData.vPozicIgrok15(i3, 1)
                                                i14 = myGlobalData.vPozicIgrok15(i3, 2)
                                                i18 = myGlobalData.vPozicIgrok15(i3, 6)
                                                i22 = myGlobalData.vPozicIgrok15(i3, 7)
                                                i26 = myGlobalData.vPozicIgrok15(i3, 3)
                                                ' For example, two rows with i24 in column 0 and 4
                                                ' in column 3 never pair up, while rows with column
                                                ' 3 values 4 and 6 do, if columns 6 and 7 of the
                                                ' second row pass.
                                                If (i26 <> i25) And _
                                                (myGlobalData.f2.fAdvantage_loss(i18) = False) And _
                                                (myGlobalData.f2.fAdvantage_loss(i22) = False) Then

                                                    ' Each 27-row whose column 0 equals column 1 (i9) or
                                                    ' column 2 (i13) of the first 15-row is tried in
                                                    ' table order.
                                                    For i28 = 0 To myGlobalData.vNumPozicIgrok27 - 1
                                                        i5 = myGlobalData.vPozicIgrok27(i28, 0)
                                                        If i5 = i9 Or i5 = i13 Then
                                                            ' i8 is reused here; its 24-row value was only
                                                            ' needed for the check at the top of the i1 loop.
                                                            i8 = myGlobalData.vPozicIgrok27(i28, 0)
                                                            i11 = myGlobalData.vPozicIgrok27(i28, 1)
                                                            i15 = myGlobalData.vPozicIgrok27(i28, 2)
                                                            i19 = myGlobalData.vPozicIgrok27(i28, 3)
                                                            i23 = myGlobalData.vPozicIgrok27(i28, 4)
                                                            ' Columns 3 and 4 of the 27-row must match neither
                                                            ' column 3 value. With i25 = 4 and i26 = 6, a 27-row
                                                            ' holding 6 in column 3 is rejected.
                                                            If (i19 <> i25) And (i23 <> i25) And (i19 <> i26) And (i23 <> i26) Then
                                                                ' This first-match chain is reset for every 27-row.
                                                                ' The test above already guarantees i5 equals i9 or
                                                                ' i13, so IPod1 always ends as 1. If i9 equals i13,
                                                                ' the first branch wins.
                                                                IPod1 = 0
                                                                If IPod1 = 0 Then
                                                                    ' IFlag1 gets the key cell the 27-row did not match.
                                                                    ' With i9 = 7, i13 = 9 and column 0 = 9, the second
                                                                    ' branch runs and IFlag1 = 7.
                                                                    If i5 = i9 Then
                                                                        IFlag1 = i13
                                                                        IPod1 = 1
                                                                    End If
                                                                End If
                                                                If IPod1 = 0 Then
                                                                    If i5 = i13 Then
                                                                        IFlag1 = i9
                                                                        IPod1 = 1
                                                                    End If
                                                                End If
                                                                If IPod1 = 1 Then
                                                                    ' The unmatched key cell of the first 15-row must
                                                                    ' pass the same fAdvantage_loss check as the others.
                                                                    If myGlobalData.f2.fAdvantage_loss(IFlag1) = False Then
                                                                        ' This chain looks for a cell shared by the 27-row
                                                                        ' (i11 or i15) and the second 15-row (i10 or i14).
                                                                        ' It tries i11=i10, i11=i14, i15=i10, i15=i14 in
                                                                        ' that order and stops at the first hit. i6 and i7
                                                                        ' become the two cells left unshared.
                                                                        IPod2 = 0
                                                                        If IPod2 = 0 Then
                                                                            ' Example: i10 = 12, i14 = 18, i11 = 18, i15 = 25.
                                                                            ' The first test fails, the second matches, so i6 =
                                                                            ' 12 and i7 = 25.
                                                                            If i11 = i10 Then
                                                                                i6 = i14
                                                                                i7 = i15
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 0 Then
                                                                            If i11 = i14 Then
                                                                                i6 = i10
                                                                                i7 = i15
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 0 Then
                                                                            If i15 = i10 Then
                                                                                i6 = i14
                                                                                i7 = i11
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 0 Then
                                                                            If i15 = i14 Then
                                                                                i6 = i10
                                                                                i7 = i11
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        ' When no cell is shared, IPod2 stays 0 and this
                                                                        ' 27-row is skipped. i6 and i7 then keep older
                                                                        ' values, but nothing reads them.
                                                                        If IPod2 = 1 Then
                                                                            If (myGlobalData.f2.fAdvantage_loss(i6) = False) And _
                                                                            (myGlobalData.f2.fAdvantage_loss(i7) = False) Then
                                                                                ' Both operands of each Or and And are evaluated, so
                                                                                ' fCourseIsResolved_2(i24, 2) and
                                                                                ' fCheck_DangerousCagesAtDagger(i24) are called
                                                                                ' whatever Igrok holds. Only under "+" does the
                                                                                ' second call's result decide the outcome.
                                                                                If (myGlobalData.f2.fCourseIsResolved_2(i24, n) = True) And _
                                                                                ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(i24) = False) Or _
                                                                                (myGlobalData.Igrok = "0")) Then
                                                                                    ' Exit Sub leaves all four loops at once, so no
                                                                                    ' later rows are examined once a cell is recorded.
                                                                                    myGlobalData.vPozicIgrok = i24
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If    'conditions for Pos2
                                                        End If    'Pos Joker
                                                    Next    'i28
                                                End If    'Conditions for pos1 and pos3
                                        End Select    'pos
                                    Next    'i3
                                End If    'Condition 2 for pos2
                        End Select    'pos
                    Next    'i2
                End If    'Conditions for Pos Jokers
        Next 'i1
    End If

        ' Protivnik side: the same four-level search over the Protivnik 24, 15 and 27 tables, with
        ' fAdvantage_prize_4Z as the cell check. Protivnik drives the row filter, but the final
        ' gate still reads Igrok and the result still goes to vPozicIgrok.
        If (n = 1) Then
            For i1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                i4 = myGlobalData.vPozicProtivnik24(i1, 1)   'Pos Joker
                i8 = myGlobalData.vPozicProtivnik24(i1, 4)   'Pos Joker
                i12 = myGlobalData.vPozicProtivnik24(i1, 5)   'Pos Joker
                i16 = myGlobalData.vPozicProtivnik24(i1, 2)   'Pos 2
                i20 = myGlobalData.vPozicProtivnik24(i1, 3)   'Pos Joker
                i24 = myGlobalData.vPozicProtivnik24(i1, 0)
                i27 = myGlobalData.vPozicProtivnik24(i1, 6)
                ' As in the n = 2 branch: every call runs, Protivnik "0" accepts any column 6, "+"
                ' needs column 6 equal to 0, and other values reject the row.
                If (myGlobalData.f2.fAdvantage_prize_4Z(i4) = False) And _
                (myGlobalData.f2.fAdvantage_prize_4Z(i8) = False) And _
                (myGlobalData.f2.fAdvantage_prize_4Z(i12) = False) And _
                ((myGlobalData.Protivnik = "0") Or (myGlobalData.Protivnik = "+" And i27 = 0)) Then

                    ' Filters Protivnik 15-rows to those whose column 0 equals the 24-row's column
                    ' 0.
                    For i2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        i5 = myGlobalData.vPozicProtivnik15(i2, 0)
                        Select Case i5
                            Case i24
                                i6 = myGlobalData.vPozicProtivnik15(i2, 0)
                                i9 = myGlobalData.vPozicProtivnik15(i2, 1)
                                i13 = myGlobalData.vPozicProtivnik15(i2, 2)
                                i17 = myGlobalData.vPozicProtivnik15(i2, 6)
                                i21 = myGlobalData.vPozicProtivnik15(i2, 7)
                                i25 = myGlobalData.vPozicProtivnik15(i2, 3)
                                If (myGlobalData.f2.fAdvantage_prize_4Z(i17) = False) And _
                                (myGlobalData.f2.fAdvantage_prize_4Z(i21) = False) Then

                                    ' Second 15-row scan. It includes the i2 row, which the column
                                    ' 3 test below rejects.
                                    For i3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                        i5 = myGlobalData.vPozicProtivnik15(i3, 0)
                                        Select Case i5
                                            Case i24
                                                i7 = myGlobalData.vPozicProtivnik15(i3, 0)
                                                i10 = myGlobalData.vPozicProtivnik15(i3, 1)
                                                i14 = myGlobalData.vPozicProtivnik15(i3, 2)
                                                i18 = myGlobalData.vPozicProtivnik15(i3, 6)
                                                i22 = myGlobalData.vPozicProtivnik15(i3, 7)
                                                i26 = myGlobalData.vPozicProtivnik15(i3, 3)
                                                If (i26 <> i25) And _
                                                (myGlobalData.f2.fAdvantage_prize_4Z(i18) = False) And _
                                                (myGlobalData.f2.fAdvantage_prize_4Z(i22) = False) Then

                                                    ' 27-rows are keyed by column 1 or column 2 of the
                                                    ' first 15-row, as on the Igrok side.
                                                    For i28 = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                                                        i5 = myGlobalData.vPozicProtivnik27(i28, 0)
                                                        If i5 = i9 Or i5 = i13 Then
                                                            i8 = myGlobalData.vPozicProtivnik27(i28, 0)
                                                            i11 = myGlobalData.vPozicProtivnik27(i28, 1)
                                                            i15 = myGlobalData.vPozicProtivnik27(i28, 2)
                                                            i19 = myGlobalData.vPozicProtivnik27(i28, 3)
                                                            i23 = myGlobalData.vPozicProtivnik27(i28, 4)
                                                            ' Columns 3 and 4 of the 27-row must differ from
                                                            ' both 15-rows' column 3.
                                                            If (i19 <> i25) And (i23 <> i25) And (i19 <> i26) And (i23 <> i26) Then
                                                                ' IPod1 always ends as 1 here, since the key test
                                                                ' above guarantees a match, and IFlag1 takes the
                                                                ' other key cell.
                                                                IPod1 = 0
                                                                If IPod1 = 0 Then
                                                                    If i5 = i9 Then
                                                                        IFlag1 = i13
                                                                        IPod1 = 1
                                                                    End If
                                                                End If
                                                                If IPod1 = 0 Then
                                                                    If i5 = i13 Then
                                                                        IFlag1 = i9
                                                                        IPod1 = 1
                                                                    End If
                                                                End If
                                                                If IPod1 = 1 Then
                                                                    If myGlobalData.f2.fAdvantage_prize_4Z(IFlag1) = False Then
                                                                        ' Same shared-cell pairing as the n = 2 branch: the
                                                                        ' first hit among i11=i10, i11=i14, i15=i10, i15=i14
                                                                        ' sets i6 and i7 to the unshared cells.
                                                                        IPod2 = 0
                                                                        If IPod2 = 0 Then
                                                                            If i11 = i10 Then
                                                                                i6 = i14
                                                                                i7 = i15
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 0 Then
                                                                            If i11 = i14 Then
                                                                                i6 = i10
                                                                                i7 = i15
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 0 Then
                                                                            If i15 = i10 Then
                                                                                i6 = i14
                                                                                i7 = i11
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 0 Then
                                                                            If i15 = i14 Then
                                                                                i6 = i10
                                                                                i7 = i11
                                                                                IPod2 = 1
                                                                            End If
                                                                        End If
                                                                        If IPod2 = 1 Then
                                                                            If (myGlobalData.f2.fAdvantage_prize_4Z(i6) = False) And _
                                                                            (myGlobalData.f2.fAdvantage_prize_4Z(i7) = False) Then
                                                                                ' This gate needs fCourseIsResolved_2 to return True
                                                                                ' for both n (here 1) and 2, so both calls must
                                                                                ' pass. The danger check still tests Igrok, not
                                                                                ' Protivnik.
                                                                                If (myGlobalData.f2.fCourseIsResolved_2(i24, n) = True) And _
                                                                                (myGlobalData.f2.fCourseIsResolved_2(i24, 2) = True) And _
                                                                                ((myGlobalData.Igrok = "+" And myGlobalData.f2.fCheck_DangerousCagesAtDagger(i24) = False) Or _
                                                                                (myGlobalData.Igrok = "0")) Then
                                                                                    ' On success the Protivnik-side cell i24 is written
                                                                                    ' to vPozicIgrok and the method exits.
                                                                                    myGlobalData.vPozicIgrok = i24
                                                                                    vFlag3 = 1
                                                                                    Exit Sub
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If    'conditions for Pos2
                                                        End If    'Pos Joker
                                                    Next    'i28
                                                End If    'Conditions for pos1 and pos3
                                        End Select    'pos
                                    Next    'i3
                                End If    'Condition 2 for pos2
                        End Select    'pos
                    Next    'i2
                End If    'Conditions for Pos Jokers
        Next    'i1
    End If

    End Sub

    ''' <summary>
    ''' Searches Protivnik tables for a 20-row whose column 0 (i4) completes a chain. The chain
    ''' runs: a 13-row containing the 20-row's column 1, then another qualifying 20-row keyed by one
    ''' of that 13-row's other cells, then a 15-row keyed by one of the two cells still unused, then
    ''' a 24-row keyed by a cell of that 15-row. The first i4 that clears every step and
    ''' fCourseIsResolved_2(i4, 2) is recorded.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_13()
        ' As in fCombo191, i5 is reused as the key of each scanned row, and i8, i19 and i37 are
        ' reassigned at deeper levels after their first values have been checked.
        Dim i1, i2, i3, i4, i5 As Integer
        Dim i6, i7, i8, i9, i10 As Integer
        Dim i11, i12, i13, i14, i15 As Integer
        Dim i16, i17, i18, i19, i20 As Integer
        Dim i21, i22, i23, i24, i25 As Integer
        Dim i26, i27, i28, i29, i30 As Integer
        Dim i31, i32, i33, i34, i35 As Integer
        Dim i36, i37 As Integer
        ' Each Pod variable marks that its first-match chain picked a case. IFlag1–IFlag6 and
        ' i1Flag carry the leftover cells from one level to the next.
        Dim IPod1, IPod2, i3Pod1, i2Pod1 As Integer
        Dim IFlag1, IFlag2, IFlag3, IFlag4, IFlag5, IFlag6, i1Flag As Integer
        ' Each Protivnik 20-row is a starting pair (i4, i6); an empty table means nothing is
        ' searched.
        For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

            ' i4 is the cell that may be reported. It also keys the 30-table check and is compared
            ' against the second 20-row below.
            i4 = myGlobalData.vPozicProtivnik20(i1, 0)
            i6 = myGlobalData.vPozicProtivnik20(i1, 1)
            i8 = myGlobalData.vPozicProtivnik20(i1, 3)
            i11 = myGlobalData.vPozicProtivnik20(i1, 4)
            i14 = myGlobalData.vPozicProtivnik20(i1, 5)

            ' The pair (column 0, column 1) must satisfy fPosRoundPos before any deeper search.
            If myGlobalData.f2.fPosRoundPos(i4, i6) = True Then

                ' Only column 0 of a matching 30-row is read, so the row acts as a presence check
                ' for i4. Several matching rows would repeat the same inner search.
                For i2 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    i5 = myGlobalData.vPozicProtivnik30(i2, 0)
                    If i5 = i4 Then

                        ' A 13-row qualifies when i6 appears in any of its columns 0, 3, 4 or 5;
                        ' Select Case matches if i6 equals any listed value.
                        For i3 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                            i5 = myGlobalData.vPozicProtivnik13(i3, 0)
                            Select Case i6
                                Case i5, myGlobalData.vPozicProtivnik13(i3, 3), _
                                myGlobalData.vPozicProtivnik13(i3, 4), myGlobalData.vPozicProtivnik13(i3, 5)
                                    i7 = myGlobalData.vPozicProtivnik13(i3, 0)
                                    i9 = myGlobalData.vPozicProtivnik13(i3, 3)
                                    i12 = myGlobalData.vPozicProtivnik13(i3, 4)
                                    i15 = myGlobalData.vPozicProtivnik13(i3, 5)
                                    ' Columns 8 and 9 of the 13-row must both fail
                                    ' fAdvantage_prize_4Z for the row to be used.
                                    i19 = myGlobalData.vPozicProtivnik13(i3, 8)
                                    i22 = myGlobalData.vPozicProtivnik13(i3, 9)

                                    If (myGlobalData.f2.fAdvantage_prize_4Z(i19) = False) And _
                                    (myGlobalData.f2.fAdvantage_prize_4Z(i22) = False) Then

                                        ' This chain finds which of columns 0, 3, 4, 5 holds i6,
                                        ' trying them in that order, and keeps the other three in
                                        ' order as IFlag1, IFlag2, i1Flag. The Select Case already
                                        ' ensures a match, so IPod1 always ends as 1. Example:
                                        ' columns 10, 11, 12, 13 with i6 = 12 give IFlag1 = 10,
                                        ' IFlag2 = 11, i1Flag = 13.
                                        IPod1 = 0
                                        If IPod1 = 0 Then
                                            If (i6 = i5) Then
                                                IFlag1 = i9
                                                IFlag2 = i12
                                                i1Flag = i15
                                                IPod1 = 1
                                            End If
                                        End If
                                        If IPod1 = 0 Then
                                            If (i6 = i9) Then
                                                IFlag1 = i5
                                                IFlag2 = i12
                                                i1Flag = i15
                                                IPod1 = 1
                                            End If
                                        End If
                                        If IPod1 = 0 Then
                                            If (i6 = i12) Then
                                                IFlag1 = i5
                                                IFlag2 = i9
                                                i1Flag = i15
                                                IPod1 = 1
                                            End If
                                        End If
                                        If IPod1 = 0 Then
                                            If (i6 = i15) Then
                                                IFlag1 = i5
                                                IFlag2 = i9
                                                i1Flag = i12
                                                IPod1 = 1
                                            End If
                                        End If
                                        If IPod1 = 1 Then
                                            ' If True is always taken, so this block runs whenever
                                            ' IPod1 is 1.
                                            If True Then
                                                ' Scans the whole 20 table again for rows whose
                                                ' column 0 is one of the three leftover cells.
                                                For i18 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                    i5 = myGlobalData.vPozicProtivnik20(i18, 0)
                                                    Select Case i5
                                                        Case IFlag1, IFlag2, i1Flag
                                                            i8 = myGlobalData.vPozicProtivnik20(i18, 0)
                                                            i10 = myGlobalData.vPozicProtivnik20(i18, 1)
                                                            i13 = myGlobalData.vPozicProtivnik20(i18, 3)
                                                            i16 = myGlobalData.vPozicProtivnik20(i18, 4)
                                                            i20 = myGlobalData.vPozicProtivnik20(i18, 5)
                                                            ' The empty Then skips a row holding the starting
                                                            ' pair in either order. With i4 = 5 and i6 = 8, both
                                                            ' (5, 8) and (8, 5) are passed over, so the starting
                                                            ' pair is never reused as the second link.
                                                            If (i8 = i4 And i10 = i6) Or (i8 = i6 And i10 = i4) Then
                                                            ElseIf myGlobalData.f2.fPosRoundPos(i8, i10) = True And myGlobalData.f2.fAdvantage_prize_4Z(i10) = False Then
                                                                ' The second 20-row used up one leftover cell, and
                                                                ' IFlag3 and IFlag4 keep the other two in their
                                                                ' earlier order. The Select Case guarantees a match,
                                                                ' so i3Pod1 always ends as 1.
                                                                i3Pod1 = 0
                                                                If i3Pod1 = 0 Then
                                                                    If (i5 = IFlag1) Then
                                                                        IFlag3 = IFlag2
                                                                        IFlag4 = i1Flag
                                                                        i3Pod1 = 1
                                                                    End If
                                                                End If
                                                                If i3Pod1 = 0 Then
                                                                    If (i5 = IFlag2) Then
                                                                        IFlag3 = IFlag1
                                                                        IFlag4 = i1Flag
                                                                        i3Pod1 = 1
                                                                    End If
                                                                End If
                                                                If i3Pod1 = 0 Then
                                                                    If (i5 = i1Flag) Then
                                                                        IFlag3 = IFlag1
                                                                        IFlag4 = IFlag2
                                                                        i3Pod1 = 1
                                                                    End If
                                                                End If
                                                                If i3Pod1 = 1 Then
                                                                    If True Then
                                                                        ' 15-rows are keyed by either of the two cells still
                                                                        ' unused.
                                                                        For i21 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                            i5 = myGlobalData.vPozicProtivnik15(i21, 0)
                                                                            Select Case i5
                                                                                Case IFlag3, IFlag4
                                                                                    i17 = myGlobalData.vPozicProtivnik15(i21, 0)
                                                                                    i24 = myGlobalData.vPozicProtivnik15(i21, 1)
                                                                                    i27 = myGlobalData.vPozicProtivnik15(i21, 2)
                                                                                    i30 = myGlobalData.vPozicProtivnik15(i21, 6)
                                                                                    i33 = myGlobalData.vPozicProtivnik15(i21, 7)
                                                                                    ' i36 (column 3) later bars matching cells in
                                                                                    ' columns 2 and 3 of the 24-row. i37 (column 8) must
                                                                                    ' be 0 when Protivnik is "+".
                                                                                    i36 = myGlobalData.vPozicProtivnik15(i21, 3)
                                                                                    i37 = myGlobalData.vPozicProtivnik15(i21, 8)
                                                                                    ' All operands are evaluated. Protivnik "0" accepts
                                                                                    ' any column 8, "+" needs it to be 0, and any other
                                                                                    ' value rejects the row.
                                                                                    If (myGlobalData.f2.fAdvantage_prize_4Z(i30) = False) And _
                                                                                    (myGlobalData.f2.fAdvantage_prize_4Z(i33) = False) And _
                                                                                    ((myGlobalData.Protivnik = "0") Or _
                                                                                    (myGlobalData.Protivnik = "+" And i37 = 0)) Then
                                                                                        ' IFlag5 is whichever of IFlag3 and IFlag4 this
                                                                                        ' 15-row did not match; if the two are equal, the
                                                                                        ' first branch wins.
                                                                                        i2Pod1 = 0
                                                                                        If i2Pod1 = 0 Then
                                                                                            If (i5 = IFlag3) Then
                                                                                                IFlag5 = IFlag4
                                                                                                i2Pod1 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If i2Pod1 = 0 Then
                                                                                            If (i5 = IFlag4) Then
                                                                                                IFlag5 = IFlag3
                                                                                                i2Pod1 = 1
                                                                                            End If
                                                                                        End If
                                                                                        If i2Pod1 = 1 Then
                                                                                            If (myGlobalData.f2.fAdvantage_prize_4Z(IFlag5) = False) Then
                                                                                                ' 24-rows are keyed by column 1 (i24) or column 2
                                                                                                ' (i27) of the 15-row.
                                                                                                For i32 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                                                    i5 = myGlobalData.vPozicProtivnik24(i32, 0)
                                                                                                    Select Case i5
                                                                                                        Case i24, i27
                                                                                                            ' i19 is reused; its 13-row value was only needed
                                                                                                            ' for the column 8 check further out.
                                                                                                            i19 = myGlobalData.vPozicProtivnik24(i32, 1)
                                                                                                            i25 = myGlobalData.vPozicProtivnik24(i32, 4)
                                                                                                            i28 = myGlobalData.vPozicProtivnik24(i32, 5)
                                                                                                            i31 = myGlobalData.vPozicProtivnik24(i32, 2)
                                                                                                            i34 = myGlobalData.vPozicProtivnik24(i32, 3)
                                                                                                            ' i37 now holds the 24-row's column 0, after its
                                                                                                            ' 15-row column 8 value has been checked.
                                                                                                            i37 = myGlobalData.vPozicProtivnik24(i32, 0)
                                                                                                            ' Columns 2 and 3 of the 24-row must differ from the
                                                                                                            ' 15-row's column 3, and columns 1, 4 and 5 must all
                                                                                                            ' fail fAdvantage_prize_4Z.
                                                                                                            If (i31 <> i36) And _
                                                                                                            (i34 <> i36) And _
                                                                                                            (myGlobalData.f2.fAdvantage_prize_4Z(i19) = False) And _
                                                                                                            (myGlobalData.f2.fAdvantage_prize_4Z(i25) = False) And _
                                                                                                            (myGlobalData.f2.fAdvantage_prize_4Z(i28) = False) Then

                                                                                                                ' IFlag6 is the 15-row cell this 24-row did not
                                                                                                                ' match. The Select Case guarantees a match, so
                                                                                                                ' IPod2 always ends as 1.
                                                                                                                IPod2 = 0
                                                                                                                If IPod2 = 0 Then
                                                                                                                    If (i5 = i24) Then
                                                                                                                        IFlag6 = i27
                                                                                                                        IPod2 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If IPod2 = 0 Then
                                                                                                                    If (i5 = i27) Then
                                                                                                                        IFlag6 = i24
                                                                                                                        IPod2 = 1
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If IPod2 = 1 Then
                                                                                                                    ' The last cell is tested with fAdvantage_prize_4Z_2
                                                                                                                    ' rather than fAdvantage_prize_4Z, and the reported
                                                                                                                    ' cell i4 must pass fCourseIsResolved_2 with 2.
                                                                                                                    If (myGlobalData.f2.fAdvantage_prize_4Z_2(IFlag6) = False) Then
                                                                                                                        If (myGlobalData.f2.fCourseIsResolved_2(i4, 2) = True) Then
                                                                                                                            ' Records the starting 20-row's column 0, not a cell
                                                                                                                            ' from the deeper rows, then exits every loop at
                                                                                                                            ' once.
                                                                                                                            myGlobalData.vPozicIgrok = i4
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
                                                                                    End If    'conditions for Pos2
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If    'conditions for Pos Third
                                                    End Select
                                                Next
                                            End If
                                        End If
                                    End If
                                    'Conditions for pos4 and pos5
                            End Select
                        Next    'i3
                    End If
                Next    'i2
            End If
        Next    'i1

    End Sub

End Class
