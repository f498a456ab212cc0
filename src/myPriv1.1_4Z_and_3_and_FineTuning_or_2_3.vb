' Chooses a board cell for the side held in myGlobalData.Igrok by scanning the vPozicIgrok and
' vPozicProtivnik tables and the shared board arrays, none of which are written here, and puts the
' chosen linear index in myGlobalData.vPozicIgrok. Each search stops at its first match and
' reports success through a class flag: vFlag3 for f1_4Z_and_3_and_FineTuning_or_2_3 and the
' f4ZIgrok chain, and vFlag for f32_1_BB_and_B and fBukvaG; none of these methods clears its flag.
' fKolvoX0 counts each side's marked cells and records the first cell of each. fBukvaG and fFirst
' read those results, so fKolvoX0 must run before them, and fFirst returns its index instead of
' storing it. Cell indexes are row*vSizePole2+column, and myGlobalData.f.fRez_N turns an index
' back into f.j and f.i.
Partial Public Class myPriv1

  
    ''' <summary>
    ''' With n=2 this works on the Igrok tables, and only when Igrok is "0"; with n=1 it works on
    ''' the Protivnik tables, and only when Igrok is "+". Any other n or mark does nothing and
    ''' leaves vFlag3 untouched. Either branch tries the 24/26 pairing first, then falls back to the
    ''' vPozicIgrok2 or vPozicProtivnik2 list, and writes its answer to vPozicIgrok.
    ''' </summary>
    Private Sub f1_4Z_and_3_and_FineTuning_or_2_3(ByVal n As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer


        Dim N2 As Integer
        Dim N2_1 As Integer
        Dim N2_2 As Integer
        Dim N3 As Integer
        Dim N4 As Integer
        Dim N5 As Integer
        Dim N6 As Integer
        Dim N22_1 As Integer
        Dim N22_2 As Integer
        Dim N23_1 As Integer
        Dim N23_2 As Integer
        Dim N23_3 As Integer
        Dim N23 As Integer
        Dim N24 As Integer
        Dim N25 As Integer
        Dim N27 As Integer
        Dim i1 As Integer


        If n = 2 Then
            If myGlobalData.Igrok = "0" Then
                For i = 0 To myGlobalData.vNumPozicIgrok13 - 1

                    ' Columns 3 to 5 hold three cells, and column 1 must equal one of them; the
                    ' Select keeps the other two. Example: columns 3, 4, 5 = 40, 41, 42 with
                    ' column 1 = 41 gives N22_1=40 and N22_2=42, while a column 1 matching none of
                    ' them skips the row through m2.
                    N2_1 = myGlobalData.vPozicIgrok13(i, 3)
                    N2_2 = myGlobalData.vPozicIgrok13(i, 4)
                    N3 = myGlobalData.vPozicIgrok13(i, 5)
                    N2 = myGlobalData.vPozicIgrok13(i, 1)


                    Select Case N2
                        Case N2_1
                            N22_1 = N2_2
                            N22_2 = N3
                        Case N2_2
                            N22_1 = N2_1
                            N22_2 = N3
                        Case N3
                            N22_1 = N2_1
                            N22_2 = N2_2
                        Case Else
                            GoTo m2
                    End Select
                    ' Every later candidate must be one of N22_1, N22_2 or this column 0 value N4.
                    N4 = myGlobalData.vPozicIgrok13(i, 0)

                    For j = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        N23_1 = myGlobalData.vPozicIgrok24(j, 0)
                        N23_2 = -1


                        ' A 24 row whose column 0 cell is outside the allowed set is skipped
                        ' without any advantage check.
                        Select Case N23_1
                            Case N22_1, N22_2, N4
                                
                            Case Else
                                GoTo m4
                        End Select
               
                        N23_3 = myGlobalData.vPozicIgrok24(j, 1)
                        N5 = myGlobalData.vPozicIgrok24(j, 4)
                        N6 = myGlobalData.vPozicIgrok24(j, 5)

                        N23 = myGlobalData.vPozicIgrok24(j, 2)
                        N24 = myGlobalData.vPozicIgrok24(j, 3)
                        N25 = myGlobalData.vPozicIgrok24(j, 0)


                        ' All three cells of the 24 row (columns 1, 4 and 5) must pass
                        ' fNotToLoseAdvantage against column 2. VB's And does not short-circuit,
                        ' so all three calls run on every row that reaches this test.
                        If myGlobalData.f2.fNotToLoseAdvantage(N23_3, N23, -1, 0) And _
                        myGlobalData.f2.fNotToLoseAdvantage(N5, N23, -1, 0) And _
                        myGlobalData.f2.fNotToLoseAdvantage(N6, N23, -1, 0) Then

                        Else
                            GoTo m4
                        End If

                        ' Keeps this row's cell so that the k loop can skip a 26 entry naming the
                        ' same cell; a 24 row is only ever paired with a different allowed cell.
                        N23_2 = N23_1

                        For k = 0 To myGlobalData.vNumPozicIgrok26 - 1
                            N23_1 = myGlobalData.vPozicIgrok26(k, 0)

                            If N23_2 = N23_1 Then
  
                            Else

                                Select Case N23_1
                                    Case N22_1, N22_2, N4
                                    
                                    Case Else
                                        GoTo m5
                                End Select

                                N27 = myGlobalData.vPozicIgrok26(k, 1)
                                i1 = myGlobalData.vPozicIgrok26(k, 2)

                                ' A 26 entry qualifies only if its column 2 is exactly 1 and its
                                ' column 1 (N27) differs from the 24 row's column 1, from N2 and
                                ' from the 24 row's own cell.
                                If (myGlobalData.vPozicIgrok24(j, 1) <> N27) And _
                                (myGlobalData.vPozicIgrok26(k, 1) <> N2) And i1 = 1 And N23_2 <> N27 Then

                                Else
                                    GoTo m5
                                End If

                                ' N25 holds the same column 0 value as N23_2, so fPosRoundPos
                                ' compares the 26 entry's column 1 with the 24 row's cell. The
                                ' first entry passing both tests is taken, in table order.
                                If myGlobalData.f2.fNotToLoseAdvantage(N23_1, -1, -1, 0) And Not (myGlobalData.f2.fPosRoundPos(N27, N25)) Then

                                    myGlobalData.vPozicIgrok = N23_1
                                    vFlag3 = 1
                                    Exit Sub
                                Else
                                    GoTo m5
                                End If

                            End If


m5:                     Next k
m4:                 Next j

                    ' Fallback when no 24/26 pair matched for this 13 row: walk vPozicIgrok2,
                    ' counting distinct allowed entries.
                    myGlobalData.vCountS = 0
                    N23_2 = -1
                    For j = 0 To myGlobalData.vNumPozicIgrok2 - 1
                        N23_1 = myGlobalData.vPozicIgrok2(j)


                        ' N23_2 advances only on allowed entries, so a repeat is skipped only when
                        ' it directly follows the same allowed value among the matches; in [5,7,5]
                        ' the second 5 counts again.
                        If N23_2 <> N23_1 Then

                            Select Case N23_1

                                Case N22_1, N22_2, N4
                                Case Else
                                    GoTo m3
                            End Select
                        
                            myGlobalData.vCountS = myGlobalData.vCountS + 1

                            ' Only the second distinct match is ever tested, because later matches
                            ' push vCountS past 2. Example with set {5,7,9} and list [5,5,7,9]: 5
                            ' gives 1, the repeated 5 is skipped, 7 gives 2 and is checked, and 9
                            ' gives 3 and is never checked.
                            If myGlobalData.vCountS = 2 Then
                                If myGlobalData.f2.fNotToLoseAdvantage(N23_1, -1, -1, 0) Then

                                    myGlobalData.vPozicIgrok = N23_1
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If

                            N23_2 = N23_1

                        End If

                       



m3:                 Next j
m2:             Next i
            End If
        End If

        ' Mirror of the n=2 branch on the Protivnik tables, using Not fAdvantage_prize where that
        ' branch uses fNotToLoseAdvantage; the answer still goes to vPozicIgrok.
        If n = 1 Then
            If myGlobalData.Igrok = "+" Then
                For i = 0 To myGlobalData.vNumPozicProtivnik13 - 1

                    N2_1 = myGlobalData.vPozicProtivnik13(i, 3)
                    N2_2 = myGlobalData.vPozicProtivnik13(i, 4)
                    N3 = myGlobalData.vPozicProtivnik13(i, 5)
                    N2 = myGlobalData.vPozicProtivnik13(i, 1)


                    Select Case N2
                        Case N2_1
                            N22_1 = N2_2
                            N22_2 = N3
                        Case N2_2
                            N22_1 = N2_1
                            N22_2 = N3
                        Case N3
                            N22_1 = N2_1
                            N22_2 = N2_2
                        Case Else
                            GoTo L2
                    End Select
                    N4 = myGlobalData.vPozicProtivnik13(i, 0)


                    For j = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        N23_1 = myGlobalData.vPozicProtivnik24(j, 0)
                        N23_2 = -1


                        Select Case N23_1
                            Case N22_1, N22_2, N4
                                
                            Case Else
                                GoTo L4
                        End Select
               
                        N23_3 = myGlobalData.vPozicProtivnik24(j, 1)
                        N5 = myGlobalData.vPozicProtivnik24(j, 4)
                        N6 = myGlobalData.vPozicProtivnik24(j, 5)

                        N23 = myGlobalData.vPozicProtivnik24(j, 2)
                        N24 = myGlobalData.vPozicProtivnik24(j, 3)
                        N25 = myGlobalData.vPozicProtivnik24(j, 0)


                        ' Here a 24 row is rejected if any one of its three cells passes
                        ' fAdvantage_prize against column 2.
                        If Not (myGlobalData.f2.fAdvantage_prize(N23_3, N23, -1, 0)) And _
                        Not (myGlobalData.f2.fAdvantage_prize(N5, N23, -1, 0)) And _
                        Not (myGlobalData.f2.fAdvantage_prize(N6, N23, -1, 0)) Then

                        Else
                            GoTo L4
                        End If

                        N23_2 = N23_1

                        For k = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                            N23_1 = myGlobalData.vPozicProtivnik26(k, 0)

                            If N23_2 = N23_1 Then
  
                            Else

                                Select Case N23_1
                                    Case N22_1, N22_2, N4
                                    
                                    Case Else
                                        GoTo L5
                                End Select

                                N27 = myGlobalData.vPozicProtivnik26(k, 1)
                                i1 = myGlobalData.vPozicProtivnik26(k, 2)

                                If (myGlobalData.vPozicProtivnik24(j, 1) <> N27) And _
                                (myGlobalData.vPozicProtivnik26(k, 1) <> N2) And i1 = 1 And N23_2 <> N27 Then

                                Else
                                    GoTo L5
                                End If

                                ' Same selection as the n=2 branch, except that the candidate
                                ' itself must fail fAdvantage_prize.
                                If Not (myGlobalData.f2.fAdvantage_prize(N23_1, -1, -1, 0)) And Not (myGlobalData.f2.fPosRoundPos(N27, N25)) Then

                                    myGlobalData.vPozicIgrok = N23_1
                                    vFlag3 = 1

                                    Exit Sub

                                Else
                                    GoTo L5
                                End If
                            End If
L5:                     Next k
L4:                 Next j

                    ' Same second-distinct-match rule as the vPozicIgrok2 scan, applied to
                    ' vPozicProtivnik2.
                    myGlobalData.vCountS = 0
                    N23_2 = -1
                    For j = 0 To myGlobalData.vNumPozicProtivnik2 - 1
                        N23_1 = myGlobalData.vPozicProtivnik2(j)


                        If N23_2 <> N23_1 Then

                            Select Case N23_1

                                Case N22_1, N22_2, N4
                                Case Else
                                    GoTo L3
                            End Select
                        
                            myGlobalData.vCountS = myGlobalData.vCountS + 1

                            If myGlobalData.vCountS = 2 Then
                                If Not (myGlobalData.f2.fAdvantage_prize(N23_1, -1, -1, 0)) Then

                                    myGlobalData.vPozicIgrok = N23_1
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                            N23_2 = N23_1
                        End If
L3:                 Next j
L2:             Next i
            End If
        End If
    End Sub


    Private Sub f32_1_BB_and_B()
        ' Two passes. Pass 0 tries only rows whose column 0 cell reads "B" in the side's vpole4
        ' array (vpole4_2 for Igrok rows, vpole4_1 for Protivnik rows); pass 1 tries every row. So
        ' "B" rows from either side are tried before all others.
        For ii = 0 To 1
            ' The loop counters vvi and vvj and the vPos scratch values live in myGlobalData, so
            ' the loops only advance as written if fRez_N and fCheck_DangerousCagesAtDagger,
            ' called inside them, leave those values unchanged.
            For myGlobalData.vvi = 0 To myGlobalData.vNumPozicIgrok13 - 1

                If ii = 0 Then
                    myGlobalData.vvL = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 0)
                    ' fRez_N fills f.j and f.i from the index, and those two values then address
                    ' vpole4_2.
                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
                    myGlobalData.s2 = myGlobalData.vpole4_2(myGlobalData.f.j, myGlobalData.f.i)
                    If myGlobalData.s2 <> "B" Then GoTo m7
                End If
                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 3)
                myGlobalData.vPos2_1 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 4)
                myGlobalData.vPos3_1 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 5)
                myGlobalData.vPos4_1 = myGlobalData.vPozicIgrok13(myGlobalData.vvi, 1)

                ' Same pair selection as in f1_4Z_and_3_and_FineTuning_or_2_3: column 1 must equal
                ' one of columns 3 to 5, and vPos1 and vPos2 get the other two.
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
                        GoTo m7
                End Select

                ' vPos2_1 is reused here: it ends up holding the first vPozicIgrok2 entry equal to
                ' vPos1 or vPos2, or -1 if there is none.
                myGlobalData.vCountS = 0
                myGlobalData.vPos2_1 = -1

                For myGlobalData.vvj = 0 To myGlobalData.vNumPozicIgrok2 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok2(myGlobalData.vvj)
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2
                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                            Exit For
                    End Select

                Next
                ' Neither pair cell appears in vPozicIgrok2, so this row is dropped.
                If myGlobalData.vCountS = 0 Then
                    GoTo m7
                End If

                ' A 15 row is accepted when three things hold: its column 0 is a pair cell other
                ' than the one found in vPozicIgrok2, none of its columns 1 to 3 equals the 13
                ' row's column 6 or 7, and fCheck_DangerousCagesAtDagger is False for it.
                For myGlobalData.vvj = 0 To myGlobalData.vNumPozicIgrok15 - 1

                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(myGlobalData.vvj, 0)

                    If Not (myGlobalData.vPos2_1 = myGlobalData.vPos1_1) Then
                        Select Case myGlobalData.vPos1_1
                            Case myGlobalData.vPos1, myGlobalData.vPos2
                                If myGlobalData.vPozicIgrok13(myGlobalData.vvi, 6) <> myGlobalData.vPozicIgrok15(myGlobalData.vvj, 1) And _
                                myGlobalData.vPozicIgrok13(myGlobalData.vvi, 6) <> myGlobalData.vPozicIgrok15(myGlobalData.vvj, 2) And _
                                myGlobalData.vPozicIgrok13(myGlobalData.vvi, 6) <> myGlobalData.vPozicIgrok15(myGlobalData.vvj, 3) And _
                                myGlobalData.vPozicIgrok13(myGlobalData.vvi, 7) <> myGlobalData.vPozicIgrok15(myGlobalData.vvj, 1) And _
                                myGlobalData.vPozicIgrok13(myGlobalData.vvi, 7) <> myGlobalData.vPozicIgrok15(myGlobalData.vvj, 2) And _
                                myGlobalData.vPozicIgrok13(myGlobalData.vvi, 7) <> myGlobalData.vPozicIgrok15(myGlobalData.vvj, 3) And _
                                            Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(myGlobalData.vPos1_1)) Then

                                    myGlobalData.vCountS = myGlobalData.vCountS + 1
                                
                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                    ' Success is signalled through vFlag here, not vFlag3.
                                    vFlag = 1
                                    Exit Sub
                                End If
                        End Select
                    End If
                Next
m7:         Next
            ' Same search on the Protivnik tables, with the "B" test made against vpole4_1; a hit
            ' is still written to vPozicIgrok.
            For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik13 - 1


                If ii = 0 Then
                    myGlobalData.vvL = myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 0)
                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
                    myGlobalData.s2 = myGlobalData.vpole4_1(myGlobalData.f.j, myGlobalData.f.i)
                    If myGlobalData.s2 <> "B" Then GoTo m9
                End If

                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 3)
                myGlobalData.vPos2_1 = myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 4)
                myGlobalData.vPos3_1 = myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 5)
                myGlobalData.vPos4_1 = myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 1)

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
                        GoTo m9
                End Select

                myGlobalData.vCountS = 0
                myGlobalData.vPos2_1 = -1

                For myGlobalData.vvj = 0 To myGlobalData.vNumPozicProtivnik2 - 1
                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik2(myGlobalData.vvj)
                    Select Case myGlobalData.vPos1_1
                        Case myGlobalData.vPos1, myGlobalData.vPos2
                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                            Exit For
                    End Select

                Next

                If myGlobalData.vCountS = 0 Then
                    GoTo m9
                End If

                For myGlobalData.vvj = 0 To myGlobalData.vNumPozicProtivnik15 - 1

                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 0)

                    If Not (myGlobalData.vPos2_1 = myGlobalData.vPos1_1) Then
                        Select Case myGlobalData.vPos1_1
                            Case myGlobalData.vPos1, myGlobalData.vPos2
                                If myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 6) <> myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 1) And _
                                myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 6) <> myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 2) And _
                                myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 6) <> myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 3) And _
                                myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 7) <> myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 1) And _
                                myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 7) <> myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 2) And _
                                myGlobalData.vPozicProtivnik13(myGlobalData.vvi, 7) <> myGlobalData.vPozicProtivnik15(myGlobalData.vvj, 3) And _
                                            Not (myGlobalData.f2.fCheck_DangerousCagesAtDagger(myGlobalData.vPos1_1)) Then

                                    myGlobalData.vCountS = myGlobalData.vCountS + 1
                                
                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                    vFlag = 1
                                    Exit Sub
                                End If
                        End Select
                    End If
                Next
m9:         Next
        Next ii
    End Sub

    ''' <summary>
    ''' Picks a cell at a fixed offset from vD1, chosen by the counts fKolvoX0 left. Since an index
    ''' is row*vSizePole2+column, and no row edge is crossed, the offsets mean: +vSizePole2+2 is one
    ''' row down and two columns right; 2*vSizePole2-1 is two rows down and one column left; the
    ''' third case is three rows down and one column right. Example with vSizePole2=15 and vD1=16:
    ''' 33, 45 and 62. The cases test different vNum0 values, so at most one applies; otherwise
    ''' nothing is changed.
    ''' </summary>
    Private Sub fBukvaG()
        If (vNumX = 1 Or vNumX = 2) And vNum0 = 1 Then
            myGlobalData.vPozicIgrok = vD1 + myGlobalData.vSizePole2 + 2
            vFlag = 1
        End If

        If (vNumX = 2 Or vNumX = 3) And vNum0 = 2 Then
            myGlobalData.vPozicIgrok = vD1 + myGlobalData.vSizePole2 * 2 - 1
            vFlag = 1
        End If

        If (vNumX = 3 Or vNumX = 4) And vNum0 = 3 Then
            myGlobalData.vPozicIgrok = vD1 + myGlobalData.vSizePole2 * 2 - 1
            myGlobalData.vPozicIgrok = myGlobalData.vPozicIgrok + (myGlobalData.vSizePole2 + 2)
            vFlag = 1
        End If
    End Sub

    ''' <summary>
    ''' Works only while there is at most one Protivnik cell and no Igrok cell; any other counts
    ''' return -1 at once. It returns a cell next to vT1, one step toward the 2x2 block at rows and
    ''' columns vSa-1 and vSa, or -1.
    ''' </summary>
    Private Function fFirst() As Integer
        If vNumX > 1 Or vNum0 >= 1 Then
            Return -1
        End If

        Dim vJ As Integer
        Dim vI As Integer
        myGlobalData.f.fRez_N(myGlobalData.vSizePole2, vT1)
        vJ = myGlobalData.f.j
        vI = myGlobalData.f.i

        ' Inside the central block each cell maps to another block cell: (vSa-1,vSa-1) goes right,
        ' (vSa-1,vSa) goes down, (vSa,vSa-1) goes up and (vSa,vSa) goes left. The block test
        ' already bounds vI, so "vI <= vSa-1" means vI = vSa-1, and the later "vI <= vSa" catches
        ' vI = vSa. Example with vSa=7 and vSizePole2=15: vT1 at (6,6) gives 6*15+7 = 97.
        If vJ >= myGlobalData.vSa - 1 And vJ <= _
             myGlobalData.vSa And vI >= myGlobalData.vSa - 1 And vI <= myGlobalData.vSa Then


            If vJ = myGlobalData.vSa - 1 And vI <= myGlobalData.vSa - 1 Then

                Return ((myGlobalData.vSa - 1) * myGlobalData.vSizePole2 + myGlobalData.vSa)
            End If

            If vJ = myGlobalData.vSa - 1 And vI <= myGlobalData.vSa Then

                Return (myGlobalData.vSa * myGlobalData.vSizePole2 + myGlobalData.vSa)
            End If

            If vJ = myGlobalData.vSa And vI <= myGlobalData.vSa - 1 Then

                Return ((myGlobalData.vSa - 1) * myGlobalData.vSizePole2 + myGlobalData.vSa - 1)
            End If

            If vJ = myGlobalData.vSa And vI <= myGlobalData.vSa Then

                Return (myGlobalData.vSa * myGlobalData.vSizePole2 + myGlobalData.vSa - 1)
            End If
        End If

        ' Ring i is the square of rows and columns vSa-1-i to vSa+i. The tests inside do not
        ' depend on i, so the loop only checks that the cell lies within rows and columns 0 to
        ' 2*vSa-1; a cell beyond that is in no ring and gets -1.
        For i = 0 To myGlobalData.vSa - 1
            If vJ >= myGlobalData.vSa - 1 - i And vJ <= myGlobalData.vSa + i And vI >= myGlobalData.vSa - 1 - i And vI <= myGlobalData.vSa + i Then

                ' The row is moved one step toward the centre first; the column moves only when
                ' the row is already vSa-1 or vSa. Example with vSa=7 and vSizePole2=15: (2,10)
                ' gives 3*15+10 = 55, and (7,12) gives 7*15+11 = 116.
                If vJ >= 0 And vJ <= myGlobalData.vSa - 2 Then
                    Return ((vJ + 1) * myGlobalData.vSizePole2 + vI)
                End If

                If vJ >= myGlobalData.vSa + 1 And vJ <= myGlobalData.vSizePole2 - 1 Then
                    Return ((vJ - 1) * myGlobalData.vSizePole2 + vI)
                End If
                If vI >= 0 And vI <= myGlobalData.vSa - 2 Then
                    Return (vJ * myGlobalData.vSizePole2 + vI + 1)
                End If
                If vI >= myGlobalData.vSa + 1 And vI <= myGlobalData.vSizePole2 - 1 Then
                    Return (vJ * myGlobalData.vSizePole2 + vI - 1)
                End If
            End If
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Scans every cell row by row, counting cells equal to Protivnik in vNumX and cells equal to
    ''' Igrok in vNum0. It also records the index of the first cell of each kind in vT1 and vD1,
    ''' which stay -1 when that kind is absent.
    ''' </summary>
    Private Sub fKolvoX0()

        vNumX = 0
        vNum0 = 0
        vT1 = -1
        vD1 = -1
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                ' Builds the linear index row*vSizePole2+column, the form every method in this
                ' class uses.
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi

                myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvG)
                If myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.Protivnik Then
                    vNumX = vNumX + 1
                End If
                ' Tested after the count on each cell, so vT1 catches the cell where vNumX first
                ' reached 1, which is the first Protivnik cell in scan order; vD1 below works the
                ' same way for Igrok.
                If vNumX = 1 And vT1 = -1 Then vT1 = myGlobalData.vvG

                If myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.Igrok Then
                    vNum0 = vNum0 + 1
                End If

                If vNum0 = 1 And vD1 = -1 Then vD1 = myGlobalData.vvG
            Next
        Next

    End Sub


    ''' <summary>
    ''' Calls the fCombo methods with argument 2 in this fixed order and stops at the first one
    ''' after which vFlag3 is 1, so earlier entries take priority. vFlag3 is never cleared here, so
    ''' if it is already 1 on entry only fCombo194 runs.
    ''' </summary>
    Private Sub f4ZIgrok()

        fCombo194(2)
        If vFlag3 = 1 Then Exit Sub


        fCombo193(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo190(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo186(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo185(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo180(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo177(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo176(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo174(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo173(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo172(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo170(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo168(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo163(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo162(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo160(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo159(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo154(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo152(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo148(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo145(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo144(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo142(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo139(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo138(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo137(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo136(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo135(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo133(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo131(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo129(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo128(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo127(2)
        If vFlag3 = 1 Then Exit Sub


        fCombo125(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo123(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo117(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo116(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo115(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo114(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo111(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo110(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo109(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo108(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo107(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo106(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo87(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo73(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo70(2)
        If vFlag3 = 1 Then Exit Sub

        ' fCombo41 runs before fCombo51, out of the otherwise descending order; swapping them
        ' changes which one wins when both would set vFlag3.
        fCombo41(2)
        If vFlag3 = 1 Then Exit Sub

        fCombo51(2)
        If vFlag3 = 1 Then Exit Sub

  
    End Sub


End Class
