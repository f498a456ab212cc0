' Move-picking routines that scan the row tables in myGlobalData (each a count vNumPozic… plus a
' two-dimensional array vPozic…), match cells of one table against cells taken from another, and
' filter candidates through the predicates of myGlobalData.f2. On the first hit a routine writes
' the chosen cell to myGlobalData.vPozicIgrok, sets vFlag3 to 1 and returns at once; when nothing
' qualifies, these routines themselves write neither. Routines taking n read the own-side tables
' and require fNotToLoseAdvantage to be True when n is 2, and read the opponent tables and require
' fAdvantage_prize to be False when n is 1. All of them overwrite the shared scratch fields vPos1
' to vPos3 and vPos1_1 to vPos4_1, and some also overwrite the counters vvi and vvj, so those
' fields hold leftovers from the last scan afterwards. The tables and their counts must be filled
' before a call, and a count larger than its array raises IndexOutOfRangeException.
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class myPriv1

    ''' <summary>
    ''' Chains four tables: a table-27 row gives a triple of cells, and a table-15 row must share
    ''' one of those cells. A table-20 row must start at one of the table-15 row's columns 1 or 2.
    ''' Then a table-24 or table-26 row must start at a different cell of the triple. The answer is
    ''' the table-20 start cell, not the cell found in table 24 or 26. Any n other than 1 or 2 does
    ''' nothing.
    ''' </summary>
    Private Sub f3Z_2B_3_or_FineTuning(ByVal n As Int32)
        Dim x, pA, pB, pC, pD, vtmp, vtmp2, vtmp3, v1, v2, v3, v01, v02, v03, v03_1, v04_4, v04_5, v04_6, v10_4, v10_5 As Int32 'fine+2B+3_3

        If n = 2 Then 'my
            ' Columns 0 to 2 of each table-27 row are the triple; columns 3 and 4 are two further
            ' values that later tables must avoid.
            For i As Int32 = 0 To (myGlobalData.vNumPozicIgrok27 - 1)
                myGlobalData.vPos1 = myGlobalData.vPozicIgrok27(i, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicIgrok27(i, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicIgrok27(i, 2)

                'triplet
                For j As Int32 = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
                    ' Cleared to -1 for every table-15 row, so a cell recorded for an earlier row
                    ' never carries over into this one.
                    myGlobalData.vPos2_1 = -1
                    myGlobalData.vPos3_1 = -1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(j, 0)

                    ' A Select Case with a comma list matches when the table-15 cell equals any
                    ' one of the three triple cells.
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                            ' Rejects the pair if either of table-27 columns 3 and 4 equals any of
                            ' table-15 columns 3, 4 or 5. Example: with 8 and 9 against 2, 9 and
                            ' 14, the shared 9 drops this table-15 row.
                            If myGlobalData.vPozicIgrok27(i, 3) <> myGlobalData.vPozicIgrok15(j, 3) And _
                                myGlobalData.vPozicIgrok27(i, 4) <> myGlobalData.vPozicIgrok15(j, 3) And _
                                myGlobalData.vPozicIgrok15(j, 4) <> myGlobalData.vPozicIgrok27(i, 3) And _
                                myGlobalData.vPozicIgrok15(j, 4) <> myGlobalData.vPozicIgrok27(i, 4) And _
                                myGlobalData.vPozicIgrok15(j, 5) <> myGlobalData.vPozicIgrok27(i, 3) And _
                                myGlobalData.vPozicIgrok15(j, 5) <> myGlobalData.vPozicIgrok27(i, 4) Then

                                ' Records the triple cell shared with table 15, so the table-24
                                ' and table-26 searches below can demand a different cell of the
                                ' same triple.
                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                                v1 = myGlobalData.vPozicIgrok15(j, 1)
                                v2 = myGlobalData.vPozicIgrok15(j, 2)

                                For k1 As Int32 = 0 To (myGlobalData.vNumPozicIgrok20 - 1) 'dull
                                    ' vPos1_1 is plain scratch here and is reloaded on every
                                    ' iteration, so the inner loops overwriting it does not
                                    ' disturb this loop.
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(k1, 0)

                                    Select Case myGlobalData.vPos1_1
                                        Case v1, v2
                                            v3 = myGlobalData.vPozicIgrok20(k1, 1)

                                            ' Column 1 of the matching table-20 row must pass the
                                            ' check with no extra arguments (-1, -1, 0) before any
                                            ' further search is made for this row.
                                            If myGlobalData.f2.fNotToLoseAdvantage(v3, -1, -1, 0) Then
                                                ' Copied now because the loops below reuse vPos1_1;
                                                ' the value returned on success is this v1 or v2
                                                ' match.
                                                myGlobalData.vPos3_1 = myGlobalData.vPos1_1

                                                'search qvet
                                                For k As Int32 = 0 To (myGlobalData.vNumPozicIgrok24 - 1)
                                                    ' A table-24 row counts only if its start cell is
                                                    ' another member of the triple, never the one
                                                    ' already shared with table 15.
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(k, 0)

                                                    If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                                        Select Case myGlobalData.vPos1_1
                                                            Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                                                vtmp = myGlobalData.vPozicIgrok24(k, 1) 'advantage
                                                                pA = myGlobalData.vPozicIgrok24(k, 4) 'threat1
                                                                pB = myGlobalData.vPozicIgrok24(k, 5) 'threat2
                                                                pC = myGlobalData.vPozicIgrok24(k, 2) 'move

                                                                ' Columns 1, 4 and 5 must all pass with column 2
                                                                ' (pC) as the second argument. Column 2 must also
                                                                ' avoid table-20 columns 3 to 5 and table-27 columns
                                                                ' 3 and 4, and column 3 must avoid table-27 columns
                                                                ' 3 and 4.
                                                                If myGlobalData.f2.fNotToLoseAdvantage(vtmp, pC, -1, 0) And _
                                                                    myGlobalData.f2.fNotToLoseAdvantage(pA, pC, -1, 0) And _
                                                                    myGlobalData.f2.fNotToLoseAdvantage(pB, pC, -1, 0) And _
                                                                    myGlobalData.vPozicIgrok24(k, 2) <> myGlobalData.vPozicIgrok20(k1, 3) And _
                                                                    myGlobalData.vPozicIgrok24(k, 2) <> myGlobalData.vPozicIgrok20(k1, 4) And _
                                                                    myGlobalData.vPozicIgrok24(k, 2) <> myGlobalData.vPozicIgrok20(k1, 5) And _
                                                                    myGlobalData.vPozicIgrok24(k, 2) <> myGlobalData.vPozicIgrok27(i, 3) And _
                                                                    myGlobalData.vPozicIgrok24(k, 3) <> myGlobalData.vPozicIgrok27(i, 3) And _
                                                                    myGlobalData.vPozicIgrok24(k, 2) <> myGlobalData.vPozicIgrok27(i, 4) And _
                                                                    myGlobalData.vPozicIgrok24(k, 3) <> myGlobalData.vPozicIgrok27(i, 4) Then

                                                                    ' The first success ends the whole routine, so the
                                                                    ' order of rows in tables 27, 15, 20 and 24 decides
                                                                    ' which cell is chosen.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos3_1 : vFlag3 = 1 : Exit Sub
                                                                End If
                                                        End Select
                                                    End If
                                                Next

                                                'posible rashir
                                                For k As Int32 = 0 To (myGlobalData.vNumPozicIgrok26 - 1)
                                                    ' Table 26 is reached only when no table-24 row
                                                    ' succeeded for the current table-20 row, so it acts
                                                    ' as a second chance for the same vPos3_1.
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok26(k, 0)

                                                    ' Only rows whose column 2 is 1, 2, 4 or 12 are
                                                    ' considered; any other value skips the row without
                                                    ' checking its cells.
                                                    Select Case myGlobalData.vPozicIgrok26(k, 2)
                                                        Case 1, 2, 4, 12 'rashir
                                                            If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                                                Select Case myGlobalData.vPos1_1
                                                                    Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                                                        vtmp = myGlobalData.vPozicIgrok26(k, 1) 'advantage

                                                                        ' Column 1 must lie outside the triple, must differ
                                                                        ' from the table-20 value v3, and must pass the
                                                                        ' check.
                                                                        If myGlobalData.vPos1 <> vtmp And _
                                                                            myGlobalData.vPos2 <> vtmp And _
                                                                            myGlobalData.vPos3 <> vtmp And _
                                                                            v3 <> vtmp And myGlobalData.f2.fNotToLoseAdvantage(vtmp, -1, -1, 0) Then

                                                                            myGlobalData.vPozicIgrok = myGlobalData.vPos3_1 : vFlag3 = 1 : Exit Sub
                                                                        End If
                                                                End Select
                                                            End If
                                                    End Select
                                                Next

                                            End If 'dull nelzq proigrat' nagradu
                                    End Select
                                Next
                            End If
                    End Select
                Next

            Next
        End If


        ' Mirrors the n = 2 branch on the opponent tables with each test inverted:
        ' fAdvantage_prize must return False. The answer still goes to vPozicIgrok.
        If n = 1 Then 'protivnik
            For i As Int32 = 0 To (myGlobalData.vNumPozicProtivnik27 - 1)
                myGlobalData.vPos1 = myGlobalData.vPozicProtivnik27(i, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicProtivnik27(i, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicProtivnik27(i, 2)

                'triplet
                For j As Int32 = 0 To (myGlobalData.vNumPozicProtivnik15 - 1)
                    myGlobalData.vPos2_1 = -1
                    myGlobalData.vPos3_1 = -1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(j, 0)

                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                            If myGlobalData.vPozicProtivnik27(i, 3) <> myGlobalData.vPozicProtivnik15(j, 3) And _
                                myGlobalData.vPozicProtivnik27(i, 4) <> myGlobalData.vPozicProtivnik15(j, 3) And _
                                myGlobalData.vPozicProtivnik15(j, 4) <> myGlobalData.vPozicProtivnik27(i, 3) And _
                                myGlobalData.vPozicProtivnik15(j, 4) <> myGlobalData.vPozicProtivnik27(i, 4) And _
                                myGlobalData.vPozicProtivnik15(j, 5) <> myGlobalData.vPozicProtivnik27(i, 3) And _
                                myGlobalData.vPozicProtivnik15(j, 5) <> myGlobalData.vPozicProtivnik27(i, 4) Then

                                myGlobalData.vPos2_1 = myGlobalData.vPos1_1

                                v1 = myGlobalData.vPozicProtivnik15(j, 1)
                                v2 = myGlobalData.vPozicProtivnik15(j, 2)

                                For k1 As Int32 = 0 To (myGlobalData.vNumPozicProtivnik20 - 1) 'dull
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(k1, 0)

                                    Select Case myGlobalData.vPos1_1
                                        Case v1, v2
                                            v3 = myGlobalData.vPozicProtivnik20(k1, 1)

                                            ' Inverted form of the own-side test: here v3 must not
                                            ' satisfy fAdvantage_prize.
                                            If myGlobalData.f2.fAdvantage_prize(v3, -1, -1, 0) = False Then
                                                myGlobalData.vPos3_1 = myGlobalData.vPos1_1

                                                'search qvet
                                                For k As Int32 = 0 To (myGlobalData.vNumPozicProtivnik24 - 1)
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(k, 0)

                                                    If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                                        Select Case myGlobalData.vPos1_1
                                                            Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                                                vtmp = myGlobalData.vPozicProtivnik24(k, 1) 'advantage
                                                                pA = myGlobalData.vPozicProtivnik24(k, 4) 'threat1
                                                                pB = myGlobalData.vPozicProtivnik24(k, 5) 'threat2
                                                                pC = myGlobalData.vPozicProtivnik24(k, 2) 'move

                                                                ' The same column exclusions as the own-side branch,
                                                                ' with all three values required to fail
                                                                ' fAdvantage_prize when pC is given as the second
                                                                ' argument.
                                                                If myGlobalData.f2.fAdvantage_prize(vtmp, pC, -1, 0) = False And _
                                                                    myGlobalData.f2.fAdvantage_prize(pA, pC, -1, 0) = False And _
                                                                    myGlobalData.f2.fAdvantage_prize(pB, pC, -1, 0) = False And _
                                                                    myGlobalData.vPozicProtivnik24(k, 2) <> myGlobalData.vPozicProtivnik20(k1, 3) And _
                                                                    myGlobalData.vPozicProtivnik24(k, 2) <> myGlobalData.vPozicProtivnik20(k1, 4) And _
                                                                    myGlobalData.vPozicProtivnik24(k, 2) <> myGlobalData.vPozicProtivnik20(k1, 5) And _
                                                                    myGlobalData.vPozicProtivnik24(k, 2) <> myGlobalData.vPozicProtivnik27(i, 3) And _
                                                                    myGlobalData.vPozicProtivnik24(k, 3) <> myGlobalData.vPozicProtivnik27(i, 3) And _
                                                                    myGlobalData.vPozicProtivnik24(k, 2) <> myGlobalData.vPozicProtivnik27(i, 4) And _
                                                                    myGlobalData.vPozicProtivnik24(k, 3) <> myGlobalData.vPozicProtivnik27(i, 4) Then

                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos3_1 : vFlag3 = 1 : Exit Sub
                                                                End If
                                                        End Select
                                                    End If
                                                Next

                                                'posible rashir
                                                For k As Int32 = 0 To (myGlobalData.vNumPozicProtivnik26 - 1)
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik26(k, 0)

                                                    ' Uses the same column-2 filter of 1, 2, 4 or 12 as
                                                    ' the own-side table-26 search.
                                                    Select Case myGlobalData.vPozicProtivnik26(k, 2)
                                                        Case 1, 2, 4, 12 'rashir
                                                            If myGlobalData.vPos1_1 <> myGlobalData.vPos2_1 Then
                                                                Select Case myGlobalData.vPos1_1
                                                                    Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                                                        vtmp = myGlobalData.vPozicProtivnik26(k, 1) 'advantage

                                                                        If myGlobalData.vPos1 <> vtmp And _
                                                                            myGlobalData.vPos2 <> vtmp And _
                                                                            myGlobalData.vPos3 <> vtmp And _
                                                                            v3 <> vtmp And myGlobalData.f2.fAdvantage_prize(vtmp, -1, -1, 0) = False Then

                                                                            myGlobalData.vPozicIgrok = myGlobalData.vPos3_1 : vFlag3 = 1 : Exit Sub
                                                                        End If
                                                                End Select
                                                            End If
                                                    End Select
                                                Next

                                            End If 'dull nelzq proigrat' nagradu
                                    End Select
                                Next
                            End If
                    End Select
                Next

            Next
        End If

    End Sub

    ''' <summary>
    ''' Finds a cell through own-side tables 13, 24 and 15. From each table-13 row it takes the two
    ''' cells other than the one named in column 1. One of them must start a table-24 row, and the
    ''' other must start a table-15 row whose column 1 or 2 equals that table-24 row's column 1. The
    ''' table-15 cell is returned.
    ''' </summary>
    Private Sub f32_1B_2_3()
        Dim v1, v2, v, v0 As Int32
        For i As Int32 = 0 To (myGlobalData.vNumPozicIgrok13 - 1)
            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok13(i, 3)
            myGlobalData.vPos2_1 = myGlobalData.vPozicIgrok13(i, 4)
            myGlobalData.vPos3_1 = myGlobalData.vPozicIgrok13(i, 5)
            myGlobalData.vPos4_1 = myGlobalData.vPozicIgrok13(i, 1) 'advantage
            ' Keeps the two cells that differ from column 1. Example: columns 3 to 5 are 10, 11
            ' and 12 and column 1 is 11, so vPos1 becomes 10 and vPos2 becomes 12. If column 1
            ' repeats several of these cells, the first matching Case wins.
            Select Case myGlobalData.vPos4_1
                Case myGlobalData.vPos1_1
                    myGlobalData.vPos1 = myGlobalData.vPos2_1
                    myGlobalData.vPos2 = myGlobalData.vPos3_1
                Case myGlobalData.vPos2_1
                    myGlobalData.vPos1 = myGlobalData.vPos1_1
                    myGlobalData.vPos2 = myGlobalData.vPos3_1
                Case myGlobalData.vPos3_1
                    myGlobalData.vPos1 = myGlobalData.vPos1_1
                    myGlobalData.vPos2 = myGlobalData.vPos2_1
                ' A row whose column 1 is none of its three cells is skipped.
                Case Else
                    Continue For
            End Select

            ' vPos2_1 is reused here; its table-13 value was already consumed by the Select above.
            ' Until a table-24 row matches, it holds -1.
            myGlobalData.vPos2_1 = -1
            For j As Int32 = 0 To (myGlobalData.vNumPozicIgrok24 - 1)
                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(j, 0)
                Select Case myGlobalData.vPos1_1
                    Case myGlobalData.vPos1, myGlobalData.vPos2
                        v = myGlobalData.vPozicIgrok24(j, 1)
                        ' Remembers which of the two cells the table-24 row starts from, so that
                        ' the table-15 search needs the other one.
                        myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                        For k As Int32 = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
                            myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(k, 0)
                            ' Being unequal to vPos2_1 while still in {vPos1, vPos2} forces the
                            ' table-15 cell to be the other kept cell. If vPos1 equals vPos2, no
                            ' table-15 row can qualify.
                            If myGlobalData.vPos2_1 <> myGlobalData.vPos1_1 Then
                                Select Case myGlobalData.vPos1_1
                                    Case myGlobalData.vPos1, myGlobalData.vPos2
                                        ' Table-13 columns 6 and 7 must each differ from all of
                                        ' table-15 columns 1, 2 and 3.
                                        If myGlobalData.vPozicIgrok13(i, 6) <> myGlobalData.vPozicIgrok15(k, 1) And _
                                                     myGlobalData.vPozicIgrok13(i, 6) <> myGlobalData.vPozicIgrok15(k, 2) And _
                                                     myGlobalData.vPozicIgrok13(i, 6) <> myGlobalData.vPozicIgrok15(k, 3) And _
                                                     myGlobalData.vPozicIgrok13(i, 7) <> myGlobalData.vPozicIgrok15(k, 1) And _
                                                     myGlobalData.vPozicIgrok13(i, 7) <> myGlobalData.vPozicIgrok15(k, 2) _
                                                     And myGlobalData.vPozicIgrok13(i, 7) <> myGlobalData.vPozicIgrok15(k, 3) Then

                                            v1 = myGlobalData.vPozicIgrok15(k, 1)
                                            v2 = myGlobalData.vPozicIgrok15(k, 2)
                                            ' Links the two rows: the table-24 value in column 1
                                            ' must reappear as the table-15 row's column 1 or 2.
                                            Select Case v
                                                Case v1, v2
                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                    vFlag3 = 1
                                                    Exit Sub
                                            End Select
                                        End If
                                End Select
                            End If
                        Next
                End Select
            Next

        Next

    End Sub

    ''' <summary>
    ''' Opponent-side counterpart of the two-cell split, using table 10 with its cells in columns 0,
    ''' 2 and 3. Each kept cell is tried with fCheckPlug(…, 1), and the first one accepted becomes
    ''' the answer.
    ''' </summary>
    Private Sub fProtection_2B_3_33()

        ' Igrok is compared as the string "0"; for any other value the routine does nothing.
        If myGlobalData.Igrok = "0" Then
            ' The loop counter is the shared field vvi rather than a local, so on an early exit
            ' that field keeps the index of the row that produced the answer.
            For myGlobalData.vvi = 0 To (myGlobalData.vNumPozicProtivnik10 - 1)
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik10(myGlobalData.vvi, 0)
                myGlobalData.vPos2_1 = myGlobalData.vPozicProtivnik10(myGlobalData.vvi, 2)
                myGlobalData.vPos3_1 = myGlobalData.vPozicProtivnik10(myGlobalData.vvi, 3)
                myGlobalData.vPos4_1 = myGlobalData.vPozicProtivnik10(myGlobalData.vvi, 1) 'advantage
                ' The same rule as in f32_1B_2_3: column 1 picks which of the three cells to drop,
                ' and the other two go to vPos1 and vPos2 in column order.
                Select Case myGlobalData.vPos4_1
                    Case myGlobalData.vPos1_1
                        myGlobalData.vPos1 = myGlobalData.vPos2_1
                        myGlobalData.vPos2 = myGlobalData.vPos3_1
                    Case myGlobalData.vPos2_1
                        myGlobalData.vPos1 = myGlobalData.vPos1_1
                        myGlobalData.vPos2 = myGlobalData.vPos3_1
                    Case myGlobalData.vPos3_1
                        myGlobalData.vPos1 = myGlobalData.vPos1_1
                        myGlobalData.vPos2 = myGlobalData.vPos2_1
                    Case Else
                        Continue For
                End Select
                ' vPos1 is tried before vPos2, so when both pass, the earlier column wins.
                If fCheckPlug(myGlobalData.vPos1, 1) Then
                    myGlobalData.vPozicIgrok = myGlobalData.vPos1 : vFlag3 = 1 : Exit Sub
                End If

                If fCheckPlug(myGlobalData.vPos2, 1) Then
                    myGlobalData.vPozicIgrok = myGlobalData.vPos2 : vFlag3 = 1 : Exit Sub
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' For each own-side table-13 row whose column-1 cell passes fNotToLoseAdvantage, takes the
    ''' other two of columns 3 to 5 along with column 0. It returns column 2 if one of those three
    ''' values appears in the list vPozicIgrok2, unless fCheck_DangerousCagesAtDagger flags column
    ''' 2.
    ''' </summary>
    Private Sub f1B_3()

        ' All of these are Object, so values are boxed and Select Case compares them late-bound;
        ' CInt converts back to Int32 where a predicate needs a number.
        Dim vtmp, v1, v2, vmy, vmy1, vmy2, vmy4 As Object, vmy0 As Object
        Dim z1 As Int32
        For myGlobalData.vvi = 0 To (myGlobalData.vNumPozicIgrok13 - 1)
            v1 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 3)
            v2 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 4)
            vmy = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 5)
            vmy4 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 1) 'vmy0 - prestupenie

            ' The check runs before the Select, so a failing row is skipped before its cells are
            ' split.
            If myGlobalData.f2.fNotToLoseAdvantage(CInt(vmy4), -1, -1, 0) Then
                ' Example: columns 3 to 5 are 4, 7 and 9 and column 1 is 7, so vmy1 becomes 4 and
                ' vmy2 becomes 9. A column-1 value that is none of the three skips the row.
                Select Case vmy4
                    Case v1
                        vmy1 = v2 : vmy2 = vmy
                    Case v2
                        vmy1 = v1 : vmy2 = vmy
                    Case vmy
                        vmy1 = v1 : vmy2 = v2
                    Case Else
                        Continue For
                End Select

                ' Column 0 is tested against vPozicIgrok2 together with the two kept cells; column
                ' 2 is the cell that may be returned.
                vmy0 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 0)
                vtmp = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 2)
                z1 = 0
                ' A flagged column-2 cell gives up this row entirely; z1 exists only to carry that
                ' outcome to the test below.
                If myGlobalData.f2.fCheck_DangerousCagesAtDagger(CInt(vtmp)) Then
                    z1 = 1 'translate 2 my
                End If


                If z1 = 0 Then

                    ' v1 is reused as scratch here, since its column-3 value was already consumed
                    ' by the Select. The counter is the shared field vvj.
                    For myGlobalData.vvj = 0 To (myGlobalData.vNumPozicIgrok2 - 1)
                        v1 = myGlobalData.vPozicIgrok2(myGlobalData.vvj)
                        Select Case v1
                            Case vmy1, vmy2, vmy0
                                ' Any single match among vmy1, vmy2 and vmy0 is enough, and the
                                ' first one found ends the routine.
                                myGlobalData.vPozicIgrok = CInt(vtmp) : vFlag3 = 1 : Exit Sub
                        End Select
                    Next

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the first table-12 row whose start cell belongs to some table-27 triple and whose six
    ''' values all pass the side's test. From that row it returns the first of columns 1, 2 and 3
    ''' meeting a second test, or column 1 when none does. n = 2 uses own-side tables; n = 1 uses
    ''' opponent tables with both tests inverted.
    ''' </summary>
    Private Sub f3Z_1(ByVal n As Int32)
        Dim vAdvant, threat1, threat2, v1, v2 As Int32

        If n = 2 Then
            For myGlobalData.vvi = 0 To (myGlobalData.vNumPozicIgrok27 - 1)
                myGlobalData.vPos1 = myGlobalData.vPozicIgrok27(myGlobalData.vvi, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicIgrok27(myGlobalData.vvi, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicIgrok27(myGlobalData.vvi, 2)

                ' Table-12 rows are matched by column 0 against the current table-27 triple, the
                ' same way as in f3Z_2B_3_or_FineTuning.
                For myGlobalData.vvj = 0 To (myGlobalData.vNumPozicIgrok12 - 1) 'v1, v2, v3, v4, v5, v6
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok12(myGlobalData.vvj, 0)
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                            threat1 = myGlobalData.vPozicIgrok12(myGlobalData.vvj, 4) 'vP1_1 = movemaker
                            threat2 = myGlobalData.vPozicIgrok12(myGlobalData.vvj, 5)
                            vAdvant = myGlobalData.vPozicIgrok12(myGlobalData.vvj, 1)
                            v1 = myGlobalData.vPozicIgrok12(myGlobalData.vvj, 2)
                            v2 = myGlobalData.vPozicIgrok12(myGlobalData.vvj, 3)

                            ' All six values must pass: the two from columns 4 and 5, the start
                            ' cell, and columns 1 to 3. A single failure skips the row.
                            If myGlobalData.f2.fNotToLoseAdvantage(threat1, -1, -1, 0) And _
                                myGlobalData.f2.fNotToLoseAdvantage(threat2, -1, -1, 0) And _
                                myGlobalData.f2.fNotToLoseAdvantage(myGlobalData.vPos1_1, -1, -1, 0) And _
                                myGlobalData.f2.fNotToLoseAdvantage(vAdvant, -1, -1, 0) And _
                                myGlobalData.f2.fNotToLoseAdvantage(v1, -1, -1, 0) And _
                                myGlobalData.f2.fNotToLoseAdvantage(v2, -1, -1, 0) Then
                                ' -1 means nothing chosen yet, so the checks below run in priority
                                ' order: vAdvant, then v1, then v2.
                                Dim i1 As Int32 = -1
                                If i1 = -1 Then
                                    If myGlobalData.f2.fAdvantage_prize(vAdvant, -1, -1, 0) = True Then
                                        i1 = vAdvant 'prize=best1
                                    End If
                                End If
                                If i1 = -1 Then
                                    If myGlobalData.f2.fAdvantage_prize(v1, -1, -1, 0) = True Then
                                        i1 = v1 'prize=best2
                                    End If
                                End If
                                If i1 = -1 Then
                                    If myGlobalData.f2.fAdvantage_prize(v2, -1, -1, 0) = True Then
                                        i1 = v2 'prize=best3
                                    End If
                                End If
                                ' Example: vAdvant is 5 and fails fAdvantage_prize, while v1 is 7
                                ' and passes, so the answer is 7; if none pass, the answer is 5. A
                                ' chosen value below 0 also falls back to vAdvant. Either way the
                                ' first qualifying row always ends the method.
                                If i1 >= 0 Then
                                    myGlobalData.vPozicIgrok = i1 : vFlag3 = 1 : Exit Sub
                                Else
                                    myGlobalData.vPozicIgrok = vAdvant : vFlag3 = 1 : Exit Sub
                                End If
                            End If
                    End Select
                Next
            Next
        End If

        ' The opponent-side mirror: all six values must fail fAdvantage_prize. The preferred
        ' answer is then the first of vAdvant, v1 and v2 that fails fNotToLoseAdvantage.
        If n = 1 Then
            For myGlobalData.vvi = 0 To (myGlobalData.vNumPozicProtivnik27 - 1)
                myGlobalData.vPos1 = myGlobalData.vPozicProtivnik27(myGlobalData.vvi, 0)
                myGlobalData.vPos2 = myGlobalData.vPozicProtivnik27(myGlobalData.vvi, 1)
                myGlobalData.vPos3 = myGlobalData.vPozicProtivnik27(myGlobalData.vvi, 2)

                For myGlobalData.vvj = 0 To (myGlobalData.vNumPozicProtivnik12 - 1)
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik12(myGlobalData.vvj, 0)
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                            threat1 = myGlobalData.vPozicProtivnik12(myGlobalData.vvj, 4) 'vP1_1 = movemaker
                            threat2 = myGlobalData.vPozicProtivnik12(myGlobalData.vvj, 5)
                            vAdvant = myGlobalData.vPozicProtivnik12(myGlobalData.vvj, 1)
                            v1 = myGlobalData.vPozicProtivnik12(myGlobalData.vvj, 2)
                            v2 = myGlobalData.vPozicProtivnik12(myGlobalData.vvj, 3)

                            If myGlobalData.f2.fAdvantage_prize(threat1, -1, -1, 0) = False And _
                                myGlobalData.f2.fAdvantage_prize(threat2, -1, -1, 0) = False And _
                                myGlobalData.f2.fAdvantage_prize(myGlobalData.vPos1_1, -1, -1, 0) = False And _
                                myGlobalData.f2.fAdvantage_prize(vAdvant, -1, -1, 0) = False And _
                                myGlobalData.f2.fAdvantage_prize(v1, -1, -1, 0) = False And _
                                myGlobalData.f2.fAdvantage_prize(v2, -1, -1, 0) = False Then
                                Dim i1 As Int32 = -1
                                If i1 = -1 Then
                                    ' The priority order matches the n = 2 branch, but the
                                    ' selecting test is inverted.
                                    If myGlobalData.f2.fNotToLoseAdvantage(vAdvant, -1, -1, 0) = False Then
                                        i1 = vAdvant 'prize=best1
                                    End If
                                End If
                                If i1 = -1 Then
                                    If myGlobalData.f2.fNotToLoseAdvantage(v1, -1, -1, 0) = False Then
                                        i1 = v1 'prize=best2
                                    End If
                                End If
                                If i1 = -1 Then
                                    If myGlobalData.f2.fNotToLoseAdvantage(v2, -1, -1, 0) = False Then
                                        i1 = v2 'prize=best3
                                    End If
                                End If
                                ' As above, no hit or a negative pick falls back to vAdvant, so
                                ' any row reaching this point always produces an answer.
                                If i1 >= 0 Then
                                    myGlobalData.vPozicIgrok = i1 : vFlag3 = 1 : Exit Sub
                                Else
                                    myGlobalData.vPozicIgrok = vAdvant : vFlag3 = 1 : Exit Sub
                                End If
                            End If
                    End Select
                Next
            Next
        End If

    End Sub


End Class
