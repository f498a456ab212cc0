' Searches the player's and then the opponent's position tables for chains of linked cells, and
' stores candidate cells where every cell on a chain passes the advantage tests.
' fF14Z_11B_Plus_11B_13_Plus_11B_13Z walks the 20, 13, 24 and 27 tables of each side in nested
' loops, with each level keyed on cells left over from the level above. It passes accepted cells
' to fMass3_Mass26, which appends them to that side's 3 and 26 lists and reports them to
' f2.fAddElMass36. fFineTuning runs a fixed sequence of such procedures. f3_Without_advantage_loss
' and fAdvantage_prize_2 read the same player tables to pick a move or to test a cell.
Partial Public Class myPriv1

    ''' <summary>
    ''' Runs two passes of the same shape. The first reads the Igrok tables, filters with
    ''' f2.fAdvantage_loss and stores with n = 2. The second reads the Protivnik tables, filters
    ''' with f2.fAdvantage_prize_4Z and stores with n = 1. Locals are reused across nesting levels,
    ''' so v2, v4, v8, v11, v22, v33, v44, v55 and vAkt1 hold different columns at different depths.
    ''' A value stays valid only until a deeper level reads into the same name, and each outer level
    ''' rereads its columns on its next iteration.
    ''' </summary>
    Private Sub fF14Z_11B_Plus_11B_13_Plus_11B_13Z()
        ' 7_1_2_1
        Dim v1, v2, v3, v4, v5, v6, v7, v8, v9, v10 As Integer
        Dim v11 As Integer
        Dim v22 As Integer
        Dim v33, v44, v55 As Integer
        Dim v66, v77 As Integer
        Dim v12 As Integer
        Dim vAkt1 As Integer
        Dim vv1, vv2, vv3 As Integer
        Dim vNumIgr20, vNumIgr13, vNumIgr24, vNumIgr27 As Integer

        ' Each 20 row supplies the start cell v1 from column 0. Its column 1 cell must give
        ' f2.fAdvantage_loss = 0, otherwise the row is skipped without scanning the 13 table.
        For vNumIgr20 = 0 To vNumPozicIgrok20 - 1
            v1 = vPozicIgrok20(vNumIgr20, 0)
            v4 = vPozicIgrok20(vNumIgr20, 1)

            v6 = vPozicIgrok20(vNumIgr20, 3)
            v7 = vPozicIgrok20(vNumIgr20, 4)
            v8 = vPozicIgrok20(vNumIgr20, 5)

            If f2.fAdvantage_loss(v4) = 0 Then
                For vNumIgr13 = 0 To vNumPozicIgrok13 - 1
                    v2 = vPozicIgrok13(vNumIgr13, 0)
                    v5 = vPozicIgrok13(vNumIgr13, 3)
                    v9 = vPozicIgrok13(vNumIgr13, 4)
                    v10 = vPozicIgrok13(vNumIgr13, 5)

                    ' A 13 row takes part only when v1 equals one of its columns 0, 3, 4 or 5. Its
                    ' cells in columns 8 and 9 must then also give 0 from f2.fAdvantage_loss
                    ' before the chain goes on.
                    Select Case v1
                        Case v2, v5, v9, v10
                            v11 = vPozicIgrok13(vNumIgr13, 0)
                            v22 = vPozicIgrok13(vNumIgr13, 3)

                            v33 = vPozicIgrok13(vNumIgr13, 4)
                            v44 = vPozicIgrok13(vNumIgr13, 5)
                            v55 = vPozicIgrok13(vNumIgr13, 8)
                            vAkt1 = vPozicIgrok13(vNumIgr13, 9)

                            'Search  11B---------------------------
                            If f2.fAdvantage_loss(v55) = 0 And f2.fAdvantage_loss(vAkt1) = 0 Then
                                ' The Select Case has already matched v1, so one of the four
                                ' blocks always fires; if v1 occurs twice, only the first matching
                                ' block fires. The block leaves the other three of the row's four
                                ' cells in v3, v6 and v7. Example: v1 = 5 with columns 0, 3, 4, 5
                                ' holding 7, 5, 9, 11 takes the second block, giving v3 = 7, v6 =
                                ' 9, v7 = 11.
                                vv1 = 0
                                If vv1 = 0 Then
                                    If v1 = v2 Then
                                        v3 = v5
                                        v6 = v9
                                        v7 = v10
                                        vv1 = 1
                                    End If
                                End If
                                If vv1 = 0 Then
                                    If v1 = v5 Then
                                        v3 = v2
                                        v6 = v9
                                        v7 = v10
                                        vv1 = 1
                                    End If
                                End If
                                If vv1 = 0 Then
                                    If v1 = v9 Then
                                        v3 = v2
                                        v6 = v5
                                        v7 = v10
                                        vv1 = 1
                                    End If
                                End If
                                If vv1 = 0 Then
                                    If v1 = v10 Then
                                        v3 = v2
                                        v6 = v5
                                        v7 = v9
                                        vv1 = 1
                                    End If
                                End If

                                If vv1 = 1 Then
                                    If 1 = 1 Then
                                        ' Each 24 row whose column 0 is one of the three leftover
                                        ' cells continues the chain. Its columns 1, 4 and 5 must
                                        ' pass the filter, and columns 2 and 3 are kept in v44 and
                                        ' v55 as the pair the 27 level is compared with.
                                        For vNumIgr24 = 0 To vNumPozicIgrok24 - 1
                                            v2 = vPozicIgrok24(vNumIgr24, 0)

                                            Select Case v2
                                                Case v3, v6, v7
                                                    v11 = vPozicIgrok24(vNumIgr24, 1)
                                                    v22 = vPozicIgrok24(vNumIgr24, 4)
                                                    v33 = vPozicIgrok24(vNumIgr24, 5)

                                                    v44 = vPozicIgrok24(vNumIgr24, 2)
                                                    v55 = vPozicIgrok24(vNumIgr24, 3)

                                                    vAkt1 = vPozicIgrok24(vNumIgr24, 0)

                                                    'Search  11B---------------------------
                                                    If f2.fAdvantage_loss(v11) = 0 And f2.fAdvantage_loss(v22) = 0 And f2.fAdvantage_loss(v33) = 0 Then

                                                        ' Same pick over three cells: v4 and v8 receive the
                                                        ' two leftover cells other than the one this 24 row
                                                        ' starts from. Continuing the example, a row
                                                        ' starting at 9 matches v6, so v4 = 7 and v8 = 11.
                                                        vv2 = 0
                                                        If vv2 = 0 Then
                                                            If v2 = v3 Then
                                                                v4 = v6
                                                                v8 = v7
                                                                vv2 = 1
                                                            End If
                                                        End If
                                                        If vv2 = 0 Then
                                                            If v2 = v6 Then
                                                                v4 = v3
                                                                v8 = v7
                                                                vv2 = 1
                                                            End If
                                                        End If
                                                        If vv2 = 0 Then
                                                            If v2 = v7 Then
                                                                v4 = v3
                                                                v8 = v6
                                                                vv2 = 1
                                                            End If
                                                        End If

                                                        If vv2 = 1 Then
                                                            If 1 = 1 Then
                                                                ' Each 27 row starting at v4 or v8 is read. Its
                                                                ' column 1 and 2 cells become the candidates v22 and
                                                                ' v33, and its columns 3 and 4 are compared with the
                                                                ' pair from the 24 row.
                                                                For vNumIgr27 = 0 To vNumPozicIgrok27 - 1
                                                                    v2 = vPozicIgrok27(vNumIgr27, 0)

                                                                    Select Case v2
                                                                        Case v4, v8
                                                                            v11 = vPozicIgrok27(vNumIgr27, 0)
                                                                            v22 = vPozicIgrok27(vNumIgr27, 1)

                                                                            v33 = vPozicIgrok27(vNumIgr27, 2)
                                                                            v66 = vPozicIgrok27(vNumIgr27, 3)
                                                                            v77 = vPozicIgrok27(vNumIgr27, 4)

                                                                            ' A 27 row whose columns 3 and 4 repeat v44 and v55
                                                                            ' in either order is passed over. The Else branch
                                                                            ' then also drops a row that shares just one cell
                                                                            ' with that pair. Example: with v44 = 20 and v55 =
                                                                            ' 21, the pair 21, 20 is skipped, 20, 30 fails the
                                                                            ' next test, and 30, 31 goes on if v22 and v33 pass
                                                                            ' the filter.
                                                                            If (v66 = v44 And v77 = v55) Or (v66 = v55 And v77 = v44) Then
                                                                                'Да только это дополнение
                                                                            Else

                                                                                'Search  11B---------------------------
                                                                                If v66 <> v44 And v77 <> v44 And v66 <> v55 And v77 <> v55 And f2.fAdvantage_loss(v33) = 0 And f2.fAdvantage_loss(v22) = 0 Then

                                                                                    ' v12 is whichever of v4 and v8 this 27 row did not
                                                                                    ' start from, so a row starting at 11 in the example
                                                                                    ' gives v12 = 7. That last leftover cell must pass
                                                                                    ' the filter too before anything is stored.
                                                                                    vv3 = 0
                                                                                    If vv3 = 0 Then
                                                                                        If v2 = v4 Then
                                                                                            v12 = v8
                                                                                            vv3 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vv3 = 0 Then
                                                                                        If v2 = v8 Then
                                                                                            v12 = v4
                                                                                            vv3 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If vv3 = 1 Then

                                                                                        'Search  12---------------------------
                                                                                        If f2.fAdvantage_loss(v12) = 0 Then

                                                                                            ' Stores v22 as a type 10 entry for side 2 only when
                                                                                            ' all three tests hold. First,
                                                                                            ' f2.fCourseIsResolved_2 must accept it with the n
                                                                                            ' in scope here, which is not a local. Second, Igrok
                                                                                            ' must be "0", or be "+" with
                                                                                            ' f2.fCheck_DangerousCagesAtDagger giving 0 for the
                                                                                            ' cell; any other Igrok value blocks the store.
                                                                                            ' Third, f2.fNotToLoseAdvantage must return True for
                                                                                            ' the partner cell v33. fMass3_Mass26 can still
                                                                                            ' refuse the entry under its own limits.
                                                                                            If f2.fCourseIsResolved_2(v22, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(v22) = 0) Or Igrok = "0") And f2.fNotToLoseAdvantage(v33, -1, -1, 0) = True Then fMass3_Mass26(v22, -1, 10, 2, -1, -1, -1, -1)
                                                                                            ' Mirrors the line above with v22 and v33 swapped,
                                                                                            ' so each cell is tested against the other and both
                                                                                            ' can be stored from one row. Nothing here stops a
                                                                                            ' cell from being stored again by another chain.
                                                                                            If f2.fCourseIsResolved_2(v33, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(v33) = 0) Or Igrok = "0") And f2.fNotToLoseAdvantage(v22, -1, -1, 0) = True Then fMass3_Mass26(v33, -1, 10, 2, -1, -1, -1, -1)

                                                                                        End If
                                                                                        'Search  12---------------------------

                                                                                    End If

                                                                                End If
                                                                                'Search  11B---------------------------

                                                                            End If

                                                                    End Select
                                                                Next vNumIgr27
                                                            End If
                                                        End If

                                                    End If
                                                    'Search  11B---------------------------

                                            End Select
                                        Next vNumIgr24
                                    End If
                                End If

                            End If
                            'Search  11B---------------------------

                    End Select
                Next vNumIgr13
            End If

        Next vNumIgr20

        ' The opponent pass walks the Protivnik tables along the same chain, using
        ' f2.fAdvantage_prize_4Z = 0 at every point where the first pass used f2.fAdvantage_loss.
        For vNumIgr20 = 0 To vNumPozicProtivnik20 - 1
            v1 = vPozicProtivnik20(vNumIgr20, 0)
            v4 = vPozicProtivnik20(vNumIgr20, 1)

            v6 = vPozicProtivnik20(vNumIgr20, 3)
            v7 = vPozicProtivnik20(vNumIgr20, 4)
            v8 = vPozicProtivnik20(vNumIgr20, 5)

            If f2.fAdvantage_prize_4Z(v4) = 0 Then
                For vNumIgr13 = 0 To vNumPozicProtivnik13 - 1
                    v2 = vPozicProtivnik13(vNumIgr13, 0)
                    v5 = vPozicProtivnik13(vNumIgr13, 3)
                    v9 = vPozicProtivnik13(vNumIgr13, 4)
                    v10 = vPozicProtivnik13(vNumIgr13, 5)

                    Select Case v1
                        Case v2, v5, v9, v10
                            v11 = vPozicProtivnik13(vNumIgr13, 0)
                            v22 = vPozicProtivnik13(vNumIgr13, 3)

                            v33 = vPozicProtivnik13(vNumIgr13, 4)
                            v44 = vPozicProtivnik13(vNumIgr13, 5)
                            v55 = vPozicProtivnik13(vNumIgr13, 8)
                            vAkt1 = vPozicProtivnik13(vNumIgr13, 9)

                            'Search  11B---------------------------
                            If f2.fAdvantage_prize_4Z(v55) = 0 And f2.fAdvantage_prize_4Z(vAkt1) = 0 Then
                                ' The leftover cells are picked exactly as in the player pass.
                                vv1 = 0
                                If vv1 = 0 Then
                                    If v1 = v2 Then
                                        v3 = v5
                                        v6 = v9
                                        v7 = v10
                                        vv1 = 1
                                    End If
                                End If
                                If vv1 = 0 Then
                                    If v1 = v5 Then
                                        v3 = v2
                                        v6 = v9
                                        v7 = v10
                                        vv1 = 1
                                    End If
                                End If
                                If vv1 = 0 Then
                                    If v1 = v9 Then
                                        v3 = v2
                                        v6 = v5
                                        v7 = v10
                                        vv1 = 1
                                    End If
                                End If
                                If vv1 = 0 Then
                                    If v1 = v10 Then
                                        v3 = v2
                                        v6 = v5
                                        v7 = v9
                                        vv1 = 1
                                    End If
                                End If

                                If vv1 = 1 Then
                                    If 1 = 1 Then
                                        For vNumIgr24 = 0 To vNumPozicProtivnik24 - 1
                                            v2 = vPozicProtivnik24(vNumIgr24, 0)

                                            Select Case v2
                                                Case v3, v6, v7
                                                    v11 = vPozicProtivnik24(vNumIgr24, 1)
                                                    v22 = vPozicProtivnik24(vNumIgr24, 4)
                                                    v33 = vPozicProtivnik24(vNumIgr24, 5)

                                                    v44 = vPozicProtivnik24(vNumIgr24, 2)
                                                    v55 = vPozicProtivnik24(vNumIgr24, 3)

                                                    vAkt1 = vPozicProtivnik24(vNumIgr24, 0)

                                                    'Search  11B---------------------------
                                                    If f2.fAdvantage_prize_4Z(v11) = 0 And f2.fAdvantage_prize_4Z(v22) = 0 And f2.fAdvantage_prize_4Z(v33) = 0 Then

                                                        vv2 = 0
                                                        If vv2 = 0 Then
                                                            If v2 = v3 Then
                                                                v4 = v6
                                                                v8 = v7
                                                                vv2 = 1
                                                            End If
                                                        End If
                                                        If vv2 = 0 Then
                                                            If v2 = v6 Then
                                                                v4 = v3
                                                                v8 = v7
                                                                vv2 = 1
                                                            End If
                                                        End If
                                                        If vv2 = 0 Then
                                                            If v2 = v7 Then
                                                                v4 = v3
                                                                v8 = v6
                                                                vv2 = 1
                                                            End If
                                                        End If

                                                        If vv2 = 1 Then
                                                            If 1 = 1 Then
                                                                For vNumIgr27 = 0 To vNumPozicProtivnik27 - 1
                                                                    v2 = vPozicProtivnik27(vNumIgr27, 0)

                                                                    Select Case v2
                                                                        Case v4, v8
                                                                            v11 = vPozicProtivnik27(vNumIgr27, 0)
                                                                            v22 = vPozicProtivnik27(vNumIgr27, 1)

                                                                            v33 = vPozicProtivnik27(vNumIgr27, 2)
                                                                            v66 = vPozicProtivnik27(vNumIgr27, 3)
                                                                            v77 = vPozicProtivnik27(vNumIgr27, 4)

                                                                            ' The 24 row's pair is excluded here the same way as
                                                                            ' in the player pass.
                                                                            If (v66 = v44 And v77 = v55) Or (v66 = v55 And v77 = v44) Then
                                                                                'Да только это дополнение
                                                                            Else

                                                                                'Search  11B---------------------------
                                                                                If v66 <> v44 And v77 <> v44 And v66 <> v55 And v77 <> v55 And f2.fAdvantage_prize_4Z(v33) = 0 And f2.fAdvantage_prize_4Z(v22) = 0 Then

                                                                                    vv3 = 0
                                                                                    If vv3 = 0 Then
                                                                                        If v2 = v4 Then
                                                                                            v12 = v8
                                                                                            vv3 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If vv3 = 0 Then
                                                                                        If v2 = v8 Then
                                                                                            v12 = v4
                                                                                            vv3 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If vv3 = 1 Then

                                                                                        'Search  12---------------------------
                                                                                        If f2.fAdvantage_prize_4Z(v12) = 0 Then

                                                                                            ' Stricter than the player pass: the cell must also
                                                                                            ' be accepted by f2.fCourseIsResolved_2 with 2, and
                                                                                            ' the partner cell must make f2.fAdvantage_prize
                                                                                            ' return False. The entry goes to side 1, the
                                                                                            ' Protivnik lists.
                                                                                            If f2.fCourseIsResolved_2(v22, n) = True And f2.fCourseIsResolved_2(v22, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(v22) = 0) Or Igrok = "0") And f2.fAdvantage_prize(v33, -1, -1, 0) = False Then fMass3_Mass26(v22, -1, 10, 1, -1, -1, -1, -1)
                                                                                            If f2.fCourseIsResolved_2(v33, n) = True And f2.fCourseIsResolved_2(v33, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(v33) = 0) Or Igrok = "0") And f2.fAdvantage_prize(v22, -1, -1, 0) = False Then fMass3_Mass26(v33, -1, 10, 1, -1, -1, -1, -1)

                                                                                        End If
                                                                                        'Search  12---------------------------

                                                                                    End If

                                                                                End If
                                                                                'Search  11B---------------------------

                                                                            End If

                                                                    End Select
                                                                Next vNumIgr27
                                                            End If
                                                        End If

                                                    End If
                                                    'Search  11B---------------------------

                                            End Select
                                        Next vNumIgr24
                                    End If
                                End If

                            End If
                            'Search  11B---------------------------

                    End Select
                Next vNumIgr13
            End If

        Next vNumIgr20

    End Sub

    ''' <summary>
    ''' Appends one entry for the side chosen by n. vPos1 goes into the 3 list, and all seven
    ''' values, in the order vPos1, vPos2, vType, vPos3 to vPos6, go into one row of the 26 list.
    ''' vPos1 and n are then passed to f2.fAddElMass36. n = 2 selects the Igrok lists, n = 1 the
    ''' Protivnik lists, and any other n writes nothing. This n parameter hides the class field of
    ''' the same name that fF14Z_11B_Plus_11B_13_Plus_11B_13Z reads.
    ''' </summary>
    Private Sub fMass3_Mass26(ByVal vPos1 As Integer, ByVal vPos2 As Integer, ByVal vType As Integer, ByVal n As Integer, _
                ByVal vPos3 As Integer, ByVal vPos4 As Integer, ByVal vPos5 As Integer, ByVal vPos6 As Integer)

        ' Both 3 counters are checked whichever side n picks, so once either side's count exceeds
        ' BLOCK_SIZE5 no entry is stored for either side. The test is strictly greater, so a count
        ' equal to BLOCK_SIZE5 still lets one more entry in.
        If vNumPozicIgrok3 > BLOCK_SIZE5 Then Exit Sub
        If vNumPozicProtivnik3 > BLOCK_SIZE5 Then Exit Sub

        ' Only types 1 to 14 are stored; 0, negatives and values above 14 return silently.
        If vType > 0 And vType <= 14 Then
            ' да
        Else
            Exit Sub
        End If

        ' Only vPos1 is range-checked, so the -1 values callers pass for unused slots are stored
        ' in the 26 row as they are.
        If vPos1 < 0 Then Exit Sub

        ' Both appends for a side run in the same call, and each advances its own counter by one.
        If n = 2 Then
            vPozicIgrok3(vNumPozicIgrok3) = vPos1
            vNumPozicIgrok3 = vNumPozicIgrok3 + 1

            vPozicIgrok26(vNumPozicIgrok26, 0) = vPos1
            vPozicIgrok26(vNumPozicIgrok26, 1) = vPos2
            vPozicIgrok26(vNumPozicIgrok26, 2) = vType
            vPozicIgrok26(vNumPozicIgrok26, 3) = vPos3
            vPozicIgrok26(vNumPozicIgrok26, 4) = vPos4
            vPozicIgrok26(vNumPozicIgrok26, 5) = vPos5
            vPozicIgrok26(vNumPozicIgrok26, 6) = vPos6
            vNumPozicIgrok26 = vNumPozicIgrok26 + 1

            f2.fAddElMass36(vPos1, 2)
        End If

        If n = 1 Then
            vPozicProtivnik3(vNumPozicProtivnik3) = vPos1
            vNumPozicProtivnik3 = vNumPozicProtivnik3 + 1

            vPozicProtivnik26(vNumPozicProtivnik26, 0) = vPos1
            vPozicProtivnik26(vNumPozicProtivnik26, 1) = vPos2
            vPozicProtivnik26(vNumPozicProtivnik26, 2) = vType
            vPozicProtivnik26(vNumPozicProtivnik26, 3) = vPos3
            vPozicProtivnik26(vNumPozicProtivnik26, 4) = vPos4
            vPozicProtivnik26(vNumPozicProtivnik26, 5) = vPos5
            vPozicProtivnik26(vNumPozicProtivnik26, 6) = vPos6
            vNumPozicProtivnik26 = vNumPozicProtivnik26 + 1

            f2.fAddElMass36(vPos1, 1)
        End If

    End Sub

    ''' <summary>
    ''' Each procedure is called once, in the listed order, with no arguments and no test between
    ''' calls. fF14Z_11B_Plus_11B_13_Plus_11B_13Z, fourth from the end, stores through
    ''' fMass3_Mass26. Any entries already in the 3 lists when it runs therefore count toward the
    ''' BLOCK_SIZE5 limit that stops its stores.
    ''' </summary>
    Private Sub fFineTuning()

        'Блок процедур, предназначенный для улучшения и точной настройки применения процедур
        fF1_3_3()
        fF7()
        fF2_3_2()
        fF3Z_4Z()
        fF1_4Z_4Z()
        fF2_3_3Z()
        fF3Z_3_2()
        fF1_4Z_3_2()
        fFContinuationOfPlugs_2()
        fFCrossingOfClosedCagesOfDagger_2Zero()
        fF4ZClosedCageOfDagger_2Zero()
        fF3Z_3_12_Plus_22_12_3()
        fFShablons1()
        fFShablons2()
        fF3Z_12_1_Plus_1_12_22_Plus_22_4Z()
        fF2_3_3()
        fF11B_4Z_3Z_2_Plus_2_21B_Plus_21B_3Z()
        fF6ZDagger_4ZDagger()
        fF1_4Z_3()
        fF3Z_11_21_Plus_11_13_Plus_21_23_Plus_11_21()
        fF4Z_1B_Plus_1B_13Z_23Z_Plus_13Z_23Z()
        fF13Z_23Z_1_2_Plus_1_23Z_33Z_Plus_2_33Z()
        fF4Z_2_Plus_2_3Z()
        fFClosedCageOfDagger_3ZZero()
        fF14Z_12Z_Plus_12Z_12_Plus_12Z_22_Plus_22_13Z_Plus_12_13Z()
        fF14Z_13Z_12_Plus_13Z_22_Plus_12_22()
        fF13_12_22_Plus_22_32_Plus_12_32()
        fF14Z_13Z_Plus_13Z_12_Plus_12_23Z()
        fF14Z_11B_Plus_11B_13()
        fF14Z_11B_Plus_11B_13_Plus_11B_12()
        fF14Z_12_Plus_12_22_Plus_22_32_Plus_32_24Z()
        fF13Z_23Z_12_Plus_12_22_Plus_22_32_Plus_23Z_32()
        fF14Z_11B_Plus_11B_13_Plus_11B_13Z()
        fF3_3()
        fF3Z_3()
        fF4Z_2()

    End Sub

    ''' <summary>
    ''' Scans the player's 24 rows in order. A row is considered only when its column 4 and 5 cells
    ''' both make f2.fNotToLoseAdvantage return True against the row's column 2 cell. Within such a
    ''' row, column 0 is tested before column 1. The first cell that passes makes the other cell of
    ''' the pair the move: it goes into vPozicIgrok, vFlag3 is set to 1, and the method returns at
    ''' once. If nothing passes, vPozicIgrok and vFlag3 keep their earlier values, since this method
    ''' never clears vFlag3.
    ''' </summary>
    Private Sub f3_Without_advantage_loss()
        Dim v1, v3, v4, v5 As Integer
        Dim vNumIgr1, vNumIgr2 As Integer

        'Перестановка четверки в случае , если на передней плоскости формируется минимум
        'или их перемещение не создает преимущества
        For vNumIgr1 = 0 To vNumPozicIgrok24 - 1
            v4 = vPozicIgrok24(vNumIgr1, 4)
            v5 = vPozicIgrok24(vNumIgr1, 5)
            v3 = vPozicIgrok24(vNumIgr1, 2)
            ' The empty Then branch passes over any row where either cell fails.
            If f2.fNotToLoseAdvantage(v4, v3, -1, 0) = False Or f2.fNotToLoseAdvantage(v5, v3, -1, 0) = False Then
            Else
                For vNumIgr2 = 0 To 1
                    ' vPos1 is a class field, not a local, so after the call it holds the last
                    ' cell tested. Example: with columns 0 and 1 holding 40 and 41, if 40 fails
                    ' and 41 passes, vPozicIgrok becomes 40. If 40 passes, vPozicIgrok becomes 41
                    ' and 41 is never tested.
                    vPos1 = vPozicIgrok24(vNumIgr1, vNumIgr2)
                    v1 = 0
                    If f2.fNotToLoseAdvantage(vPos1, v3, -1, 0) = False Then v1 = 1
                    If v1 = 0 Then
                        If vNumIgr2 = 0 Then vPozicIgrok = vPozicIgrok24(vNumIgr1, 1)
                        If vNumIgr2 = 1 Then vPozicIgrok = vPozicIgrok24(vNumIgr1, 0)
                        vFlag3 = 1
                        Exit Sub
                    End If
                Next vNumIgr2
            End If
        Next vNumIgr1

    End Sub

    ''' <summary>
    ''' Returns True when vPos starts a player 20 row whose column 1 cell passes
    ''' f2.fNotToLoseAdvantage with vPos as third argument and 1 as fourth. It also returns True
    ''' when vPos starts a player 24 row that survives the 52 and vPosB checks and passes the paired
    ''' tests below. Otherwise it returns False. vPosB only removes 24 rows whose column 2 or 3
    ''' equals it.
    ''' </summary>
    Private Function fAdvantage_prize_2(ByVal vPos As Integer, ByVal vPosB As Integer) As Boolean
        'Выигрыш при постановке вертикальной печати в vPos ли ее нет
        '2-20
        Dim v1 As Integer
        Dim v3, v4, v5 As Integer
        Dim v11, v55 As Integer
        Dim vNumIgr20, vNumIgr24, vNumIgr52, vNumIgr37 As Integer

        ' Valid cells run from 0 to vSizePole2 squared minus 1, so with vSizePole2 = 9 only 0 to
        ' 80 go on. Return 0 converts to False for this Boolean function.
        If vPos < 0 Or vPos >= vSizePole2 ^ 2 Then Return 0

        ' vvL is a class field handed to f.fRez_N. The cell's mark is then read from vpole10, with
        ' f.j as first index and f.i as second.
        vvL = vPos
        f.fRez_N(vSizePole2, vvL)

        s2 = vpole10(f.j, f.i)

        ' A cell marked "R" is rejected before any table is scanned.
        If s2 = "R" Then Return 0
        'Нахождение глухих углов

        For vNumIgr20 = 0 To vNumPozicIgrok20 - 1
            ' vPos1_1 is a class field used as scratch and keeps the last value read.
            vPos1_1 = vPozicIgrok20(vNumIgr20, 0)
            v11 = vPos1_1
            ' Several 20 rows may start at vPos. The first one whose test passes returns, and
            ' failing ones are passed over.
            If v11 = vPos Then
                v1 = vPozicIgrok20(vNumIgr20, 1)
                'Перемещение камня в отмеченное поле с него освобождается поле: Глухой угол
                If f2.fNotToLoseAdvantage(v1, -1, vPos, 1) = True Then
                    'Преимущество есть
                    Return True
                End If

            End If
        Next vNumIgr20

        For vNumIgr24 = 0 To vNumPozicIgrok24 - 1
            vPos1_1 = vPozicIgrok24(vNumIgr24, 0)
            If vPos1_1 = vPos Then
                v1 = vPozicIgrok24(vNumIgr24, 1)
                v4 = vPozicIgrok24(vNumIgr24, 0)
                ' The 52 table can veto a 24 row. If a 52 row starting at vPos has the 24 row's
                ' column 1 cell in its column 1 or 2, control jumps to wrongblock and the next 24
                ' row is tried. Example: a 24 row starting vPos, 17 is dropped by a 52 row holding
                ' vPos, 3, 17.
                For vNumIgr52 = 0 To vNumPozicIgrok52 - 1
                    vPos1_1 = vPozicIgrok52(vNumIgr52, 0)
                    v55 = vPos1_1
                    If v55 = v4 Then
                        v3 = vPozicIgrok52(vNumIgr52, 1)
                        v5 = vPozicIgrok52(vNumIgr52, 2)
                        Select Case v1
                            Case v3, v5
                                GoTo wrongblock
                        End Select
                    End If
                Next vNumIgr52

                ' A 24 row whose column 2 or 3 cell equals vPosB is skipped.
                If vPozicIgrok24(vNumIgr24, 2) = vPosB Or vPozicIgrok24(vNumIgr24, 3) = vPosB Then
                    Continue For
                End If

                ' v4 now holds column 4, no longer vPos. v11 holds the column 2 cell, passed as
                ' second argument to each test.
                v1 = vPozicIgrok24(vNumIgr24, 1)
                v4 = vPozicIgrok24(vNumIgr24, 4)
                v5 = vPozicIgrok24(vNumIgr24, 5)
                v11 = vPozicIgrok24(vNumIgr24, 2)
                ' When the column 1 cell starts an opponent 37 row, only columns 4 and 5 need to
                ' pass, so the column 1 test is dropped. No other column of the 37 row is used.
                For vNumIgr37 = 0 To vNumPozicProtivnik37 - 1
                    vPos1_1 = vPozicProtivnik37(vNumIgr37, 0)
                    v55 = vPos1_1
                    If v55 = v1 Then
                        'Сдвоенный Глухой угол
                        If (f2.fNotToLoseAdvantage(v4, v11, vPos, 1) = True And f2.fNotToLoseAdvantage(v5, v11, vPos, 1) = True) Then
                            'Преимущество есть
                            Return True
                        End If
                    End If
                Next vNumIgr37

                'Сдвоенный Глухой угол
                If (f2.fNotToLoseAdvantage(v1, v11, vPos, 1) = True And f2.fNotToLoseAdvantage(v4, v11, vPos, 1) = True And f2.fNotToLoseAdvantage(v5, v11, vPos, 1) = True) Then
                    'Преимущество есть
                    Return True
                End If

            End If
' The label sits just before Next, so the GoTo acts as a continue for the 24 loop.
wrongblock:
        Next vNumIgr24

        ' Reached when no row qualifies, including when the 20 and 24 tables are empty.
        Return False

    End Function

End Class
