' Builds and searches the candidate tables held in myGlobalData for both sides, Igrok and
' Protivnik. f33_K3 reads rows of the *24 tables whose column 0 also appears in the *33 lists, and
' appends derived entries to the *44, *45, *29 and *32 tables, raising each matching count field
' as it goes. fAttack runs two search routines in priority order. Those routines and the two
' fProtection routines each stop at the first qualifying match: they write one value to
' myGlobalData.vPozicIgrok, set vFlag3 to 1 and return at once, and callers test vFlag3 to skip
' later rules. All of them share scratch globals such as vPos1_1, vPos2_1, vPos3_1, vCountS,
' vFStep and vvL, and each overwrites them, so none of those values outlive a call.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Partial Public Class myPriv1

    ''' <summary>
    ''' Fills derived tables from vPozicIgrok24 and vPozicProtivnik24 without choosing anything, so
    ''' it neither sets vFlag3 nor vPozicIgrok. It only appends: none of the count fields is reset
    ''' here, so the caller must zero vNumPozic*44, *45, *29 and *32 before calling if it wants a
    ''' fresh build.
    ''' </summary>
    Private Sub f33_K3()
        Dim i As Integer
        Dim vvP0 As Integer
        Dim vvP5 As Integer
        Dim vvP6 As Integer
        Dim vvP8 As Integer
        Dim vvP9 As Integer
        Dim vvPB As Integer
        Dim vvPC As Integer
        Dim vvPA As Integer
        Dim j As Integer
        ' Each row is read by fixed column index: 0 is the key matched against list 33, 1 is vvPA,
        ' 2 and 3 are vvPB and vvPC, 4 and 5 are vvP5 and vvP6, and 7 and 8 are vvP8 and vvP9.
        ' Column 6 is not read in this method.
        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            vvP0 = myGlobalData.vPozicIgrok24(i, 0)
            vvP5 = myGlobalData.vPozicIgrok24(i, 4)
            vvP6 = myGlobalData.vPozicIgrok24(i, 5)
            vvP8 = myGlobalData.vPozicIgrok24(i, 7)
            vvP9 = myGlobalData.vPozicIgrok24(i, 8)
            vvPB = myGlobalData.vPozicIgrok24(i, 2)
            vvPC = myGlobalData.vPozicIgrok24(i, 3)
            vvPA = myGlobalData.vPozicIgrok24(i, 1)
            ' The single Case makes this an equality test against vvP0. Every entry of
            ' vPozicIgrok33 that equals vvP0 triggers the appends, so a value listed twice in list
            ' 33 records the same row twice.
            For j = 0 To myGlobalData.vNumPozicIgrok33 - 1
                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok33(j)
                Select Case myGlobalData.vPos1_1
                    Case vvP0
                        ' Rows for which fAdvantage_loss(vvP0) is true are skipped completely, so
                        ' none of the four tables gets an entry from them.
                        If Not (myGlobalData.f2.fAdvantage_loss(vvP0)) Then
                            ' The *44 and *45 entries are built only when Igrok is "+". The -1
                            ' checks below treat -1 in columns 7 and 8 as "no value".
                            If myGlobalData.Igrok = "+" Then
                                If Not (vvP8 = -1) Then
                                    ' The test is <= rather than <, so entries may be written up
                                    ' to index BLOCK_SIZE5 itself. Past that point the value is
                                    ' dropped, but the *45 check below still runs.
                                    If myGlobalData.vNumPozicIgrok44 <= myGlobalData.BLOCK_SIZE5 Then
                                        myGlobalData.vPozicIgrok44(myGlobalData.vNumPozicIgrok44) = vvP8
                                        myGlobalData.vNumPozicIgrok44 = myGlobalData.vNumPozicIgrok44 + 1
                                    End If
                                    ' vFStep is the difference from vvP8 to vvP5, and vvL carries
                                    ' it one more step past vvP5. Example: vvP8 = 10 and vvP5 = 12
                                    ' give vFStep = 2 and vvL = 14. The row is recorded in *45
                                    ' only if column 2 or column 3 equals 14.
                                    myGlobalData.vFStep = vvP5 - vvP8
                                    myGlobalData.vvL = vvP5 + myGlobalData.vFStep
                                    If vvPB = myGlobalData.vvL Or vvPC = myGlobalData.vvL Then
                                        ' Each *45 row holds four values: the column 7 value, the
                                        ' column 4 value, and the row's columns 2 and 3. These are
                                        ' the start, the middle and the two values tested against
                                        ' vvL.
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 0) = vvP8
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 1) = vvP5
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 2) = vvPB
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 3) = vvPC
                                        myGlobalData.vNumPozicIgrok45 = myGlobalData.vNumPozicIgrok45 + 1
                                    End If
                                End If
                                ' This mirrors the block above using the second pair, columns 8
                                ' and 5. vFStep and vvL are overwritten, so only this pair's
                                ' values remain after the row.
                                If Not (vvP9 = -1) Then
                                    If myGlobalData.vNumPozicIgrok44 <= myGlobalData.BLOCK_SIZE5 Then
                                        myGlobalData.vPozicIgrok44(myGlobalData.vNumPozicIgrok44) = vvP9
                                        myGlobalData.vNumPozicIgrok44 = myGlobalData.vNumPozicIgrok44 + 1
                                    End If
                                    myGlobalData.vFStep = vvP6 - vvP9
                                    myGlobalData.vvL = vvP6 + myGlobalData.vFStep
                                    If vvPB = myGlobalData.vvL Or vvPC = myGlobalData.vvL Then
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 0) = vvP9
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 1) = vvP6
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 2) = vvPB
                                        myGlobalData.vPozicIgrok45(myGlobalData.vNumPozicIgrok45, 3) = vvPC
                                        myGlobalData.vNumPozicIgrok45 = myGlobalData.vNumPozicIgrok45 + 1
                                    End If
                                End If
                            End If
                            ' Only the count before the first append is checked against
                            ' BLOCK_SIZE5. Every *29 row stores a source value in column 0, the
                            ' row's column 2 in column 1 and the key vvP0 in column 2.
                            If myGlobalData.vNumPozicIgrok29 <= myGlobalData.BLOCK_SIZE5 Then
                                If vvP5 = 139 Or vvP6 = 139 Or vvPA = 139 Then
                                    myGlobalData.v1 = myGlobalData.v1
                                End If
                                ' When Igrok is "+", three *29 rows are added, for vvP5, vvP6 and
                                ' vvPA. Otherwise only the vvPA row below is added.
                                If myGlobalData.Igrok = "+" Then
                                    myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 0) = vvP5
                                    myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 1) = vvPB
                                    myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 2) = vvP0
                                    myGlobalData.vNumPozicIgrok29 = myGlobalData.vNumPozicIgrok29 + 1
                                    myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 0) = vvP6
                                    myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 1) = vvPB
                                    myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 2) = vvP0
                                    myGlobalData.vNumPozicIgrok29 = myGlobalData.vNumPozicIgrok29 + 1
                                End If
                                myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 0) = vvPA
                                myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 1) = vvPB
                                myGlobalData.vPozicIgrok29(myGlobalData.vNumPozicIgrok29, 2) = vvP0
                                myGlobalData.vNumPozicIgrok29 = myGlobalData.vNumPozicIgrok29 + 1
                            End If
                            ' Two *32 rows are added, for vvP5 and vvP6. Column 1 takes vPos1_1,
                            ' which at this point equals vvP0 because the Case matched. Columns 2
                            ' and 3 are read again from the source row and hold the same values as
                            ' vvPB and vvPC.
                            If myGlobalData.vNumPozicIgrok32 <= myGlobalData.BLOCK_SIZE5 Then
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 0) = vvP5
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 1) = myGlobalData.vPos1_1
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 2) = myGlobalData.vPozicIgrok24(i, 2)
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 3) = myGlobalData.vPozicIgrok24(i, 3)
                                myGlobalData.vNumPozicIgrok32 = myGlobalData.vNumPozicIgrok32 + 1
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 0) = vvP6
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 1) = myGlobalData.vPos1_1
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 2) = myGlobalData.vPozicIgrok24(i, 2)
                                myGlobalData.vPozicIgrok32(myGlobalData.vNumPozicIgrok32, 3) = myGlobalData.vPozicIgrok24(i, 3)
                                myGlobalData.vNumPozicIgrok32 = myGlobalData.vNumPozicIgrok32 + 1
                            End If
                        End If
                End Select
            Next j
        Next i

        'Protivnik
        For i = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            ' The same column mapping and the same append rules as the Igrok pass apply, with two
            ' differences. The row filter is fAdvantage_prize_4Z instead of fAdvantage_loss, and
            ' the "+" test uses Protivnik.
            vvP0 = myGlobalData.vPozicProtivnik24(i, 0)
            vvP5 = myGlobalData.vPozicProtivnik24(i, 4)
            vvP6 = myGlobalData.vPozicProtivnik24(i, 5)
            vvP8 = myGlobalData.vPozicProtivnik24(i, 7)
            vvP9 = myGlobalData.vPozicProtivnik24(i, 8)
            vvPB = myGlobalData.vPozicProtivnik24(i, 2)
            vvPC = myGlobalData.vPozicProtivnik24(i, 3)
            vvPA = myGlobalData.vPozicProtivnik24(i, 1)
            myGlobalData.vPos2_1 = -1
            For j = 0 To myGlobalData.vNumPozicProtivnik33 - 1
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik33(j)
                Select Case myGlobalData.vPos1_1
                    Case vvP0
                        ' When fAdvantage_prize_4Z(vvP0) is true, the opponent row contributes
                        ' nothing to *44, *45, *29 or *32.
                        If Not (myGlobalData.f2.fAdvantage_prize_4Z(vvP0)) Then
                            If myGlobalData.Protivnik = "+" Then
                                If Not (vvP8 = -1) Then
                                    If myGlobalData.vNumPozicProtivnik44 <= myGlobalData.BLOCK_SIZE5 Then
                                        myGlobalData.vPozicProtivnik44(myGlobalData.vNumPozicProtivnik44) = vvP8
                                        myGlobalData.vNumPozicProtivnik44 = myGlobalData.vNumPozicProtivnik44 + 1
                                    End If
                                    ' This is the same extrapolation as for Igrok. vvP8 = 30 and
                                    ' vvP5 = 27 give vFStep = -3 and vvL = 24, so a negative step
                                    ' works the same way.
                                    myGlobalData.vFStep = vvP5 - vvP8
                                    myGlobalData.vvL = vvP5 + myGlobalData.vFStep
                                    If vvPB = myGlobalData.vvL Or vvPC = myGlobalData.vvL Then
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 0) = vvP8
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 1) = vvP5
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 2) = vvPB
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 3) = vvPC
                                        myGlobalData.vNumPozicProtivnik45 = myGlobalData.vNumPozicProtivnik45 + 1
                                    End If
                                End If
                                If Not (vvP9 = -1) Then
                                    If myGlobalData.vNumPozicProtivnik44 <= myGlobalData.BLOCK_SIZE5 Then
                                        myGlobalData.vPozicProtivnik44(myGlobalData.vNumPozicProtivnik44) = vvP9
                                        myGlobalData.vNumPozicProtivnik44 = myGlobalData.vNumPozicProtivnik44 + 1
                                    End If
                                    myGlobalData.vFStep = vvP6 - vvP9
                                    myGlobalData.vvL = vvP6 + myGlobalData.vFStep
                                    If vvPB = myGlobalData.vvL Or vvPC = myGlobalData.vvL Then
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 0) = vvP9
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 1) = vvP6
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 2) = vvPB
                                        myGlobalData.vPozicProtivnik45(myGlobalData.vNumPozicProtivnik45, 3) = vvPC
                                        myGlobalData.vNumPozicProtivnik45 = myGlobalData.vNumPozicProtivnik45 + 1
                                    End If
                                End If
                            End If
                            If myGlobalData.vNumPozicProtivnik29 <= myGlobalData.BLOCK_SIZE5 Then
                                If vvP5 = 54 Or vvP6 = 54 Or vvPA = 54 Then
                                    myGlobalData.v1 = myGlobalData.v1
                                End If
                                If myGlobalData.Protivnik = "+" Then
                                    myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 0) = vvP5
                                    myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 1) = vvPB
                                    myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 2) = vvP0
                                    myGlobalData.vNumPozicProtivnik29 = myGlobalData.vNumPozicProtivnik29 + 1
                                    myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 0) = vvP6
                                    myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 1) = vvPB
                                    myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 2) = vvP0
                                    myGlobalData.vNumPozicProtivnik29 = myGlobalData.vNumPozicProtivnik29 + 1
                                End If
                                myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 0) = vvPA
                                myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 1) = vvPB
                                myGlobalData.vPozicProtivnik29(myGlobalData.vNumPozicProtivnik29, 2) = vvP0
                                myGlobalData.vNumPozicProtivnik29 = myGlobalData.vNumPozicProtivnik29 + 1
                            End If
                            If myGlobalData.vNumPozicProtivnik32 <= myGlobalData.BLOCK_SIZE5 Then
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 0) = vvP5
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 1) = myGlobalData.vPos1_1
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 2) = myGlobalData.vPozicProtivnik24(i, 2)
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 3) = myGlobalData.vPozicProtivnik24(i, 3)
                                myGlobalData.vNumPozicProtivnik32 = myGlobalData.vNumPozicProtivnik32 + 1
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 0) = vvP6
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 1) = myGlobalData.vPos1_1
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 2) = myGlobalData.vPozicProtivnik24(i, 2)
                                myGlobalData.vPozicProtivnik32(myGlobalData.vNumPozicProtivnik32, 3) = myGlobalData.vPozicProtivnik24(i, 3)
                                myGlobalData.vNumPozicProtivnik32 = myGlobalData.vNumPozicProtivnik32 + 1
                            End If
                        End If
                End Select
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Tries the attack searches in a fixed priority order. The second search runs only if the
    ''' first left vFlag3 at 0, so an earlier match always wins over a later one.
    ''' </summary>
    Private Sub fAttack()
        ' With no entries in vPozicIgrok4 there is nothing to search, so the method returns before
        ' touching vFlag3 and leaves its previous value in place.
        If myGlobalData.vNumPozicIgrok4 <= 0 Then
            Exit Sub
        End If
        ' vFlag3 is cleared here so that a 1 left over from an earlier rule cannot stop the
        ' searches below before they run.
        vFlag3 = 0
        fAttack_33_K3_33()
        If vFlag3 = 1 Then
            Exit Sub
        End If
        ' The trailing flag check has no effect on behaviour. It only keeps the pattern ready for
        ' another rule added after this call.
        fAttack_33_K3_4Z_or_3_or_FineTuning()
        If vFlag3 = 1 Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Scans opponent rows whose key appears in vPozicProtivnik33. It picks that key as vPozicIgrok
    ''' when either of the row's columns 4 or 5 passes fAdvantage_loss_2 and fails fCheck_4Z against
    ''' column 1.
    ''' </summary>
    Private Sub fProtection_33_K3_4Z_or_3_or_FineTuning()
        Dim i, j As Integer
        Dim vvP0 As Integer
        Dim vvP4 As Integer
        Dim vvP5 As Integer
        Dim vvP6 As Integer
        Dim vvP7 As Integer
        Dim vvPA As Integer
        Dim vvPB As Integer
        Dim vvPC As Integer
        Dim k, l As Integer
        For i = 0 To myGlobalData.vNumPozicProtivnik24 - 1
            vvP0 = myGlobalData.vPozicProtivnik24(i, 0)
            vvP4 = myGlobalData.vPozicProtivnik24(i, 4)
            ' In this method vvP4 is column 4 and vvP5 is column 5. f33_K3 maps column 4 to vvP5
            ' instead, so do not copy expressions between the two methods without checking the
            ' indices.
            vvP5 = myGlobalData.vPozicProtivnik24(i, 5)
            vvPB = myGlobalData.vPozicProtivnik24(i, 2)
            vvPA = myGlobalData.vPozicProtivnik24(i, 1)
            For j = 0 To myGlobalData.vNumPozicProtivnik33 - 1
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik33(j)
                Select Case myGlobalData.vPos1_1
                    Case vvP0
                        ' vPos1_1 still holds vvP0 here, because the k loop below has not yet
                        ' overwritten it. Moving the k loop above these checks would make them
                        ' pick a different value.
                        If myGlobalData.f2.fAdvantage_loss_2(vvP4) And Not (myGlobalData.f2.fCheck_4Z(vvPA, vvP4)) Then
                            myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                            vFlag3 = 1
                            Exit Sub
                        End If
                        ' Column 4 is checked before column 5, so when both pass, the result is
                        ' the same key and only the first test does any work.
                        If myGlobalData.f2.fAdvantage_loss_2(vvP5) And Not (myGlobalData.f2.fCheck_4Z(vvPA, vvP5)) Then
                            myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                            vFlag3 = 1
                            Exit Sub
                        End If
                        ' This loop takes the *31 rows whose column 0 equals vvP4 or vvP5. It
                        ' reuses vPos1_1 as scratch, and that is safe only because the outer
                        ' Select Case at the j level has already been evaluated.
                        For k = 0 To myGlobalData.vNumPozicProtivnik31 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik31(k, 0)
                            Select Case myGlobalData.vPos1_1
                                Case vvP4, vvP5
                                    ' vPos2_1 keeps the matched *31 key, so the l scan can skip
                                    ' the *24 row with that key.
                                    myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                    vvP6 = myGlobalData.vPozicProtivnik31(k, 1)
                                    vvP7 = myGlobalData.vPozicProtivnik31(k, 2)
                                    vvPC = myGlobalData.vPozicProtivnik31(k, 3)
                                    ' vCountS and vPos3_1 restart for every *31 row. Counts from
                                    ' different k rows are never added together.
                                    myGlobalData.vCountS = 0
                                    myGlobalData.vPos3_1 = -1
                                    For l = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(l, 0)
                                        ' Rows whose key is the *31 key or the first counted key
                                        ' are skipped. As a result, a second *24 row carrying an
                                        ' already counted key does not raise vCountS again.
                                        If Not (myGlobalData.vPos1_1 = myGlobalData.vPos2_1) And Not (myGlobalData.vPos1_1 = myGlobalData.vPos3_1) Then
                                            Select Case myGlobalData.vPos1_1
                                                Case vvP6, vvP7, vvPC
                                                    ' A *24 row is counted only if column 4 of the *31
                                                    ' row differs from both column 2 and column 3 of
                                                    ' that *24 row.
                                                    If Not (myGlobalData.vPozicProtivnik31(k, 4) = myGlobalData.vPozicProtivnik24(l, 2)) And Not (myGlobalData.vPozicProtivnik31(k, 4) = myGlobalData.vPozicProtivnik24(l, 3)) Then
                                                        myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                        If myGlobalData.vCountS = 1 Then
                                                            myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                                        End If
                                                        If myGlobalData.vCountS = 2 Then
                                                        End If
                                                    End If
                                            End Select
                                        End If
                                    Next l
                            End Select
                        Next k
                End Select
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Searches Igrok rows whose key is in vPozicIgrok4, and picks column 4 or column 5 as
    ''' vPozicIgrok. When Igrok is "0", a column 4 or 5 value can also be picked if it links to two
    ''' further counted rows.
    ''' </summary>
    Private Sub fAttack_33_K3_4Z_or_3_or_FineTuning()
        Dim i, j, a1 As Integer
        Dim vvP0 As Integer
        Dim vvP4 As Integer
        Dim vvP5 As Integer
        Dim vvP6 As Integer
        Dim vvP7 As Integer
        Dim vvPB As Integer
        Dim vvPC As Integer
        Dim k, l As Integer
        For i = 0 To myGlobalData.vNumPozicIgrok24 - 1
            vvP0 = myGlobalData.vPozicIgrok24(i, 0)
            vvP4 = myGlobalData.vPozicIgrok24(i, 4)
            vvP5 = myGlobalData.vPozicIgrok24(i, 5)
            vvPB = myGlobalData.vPozicIgrok24(i, 2)
            ' a1 stays 0 unless the row's key appears in column 0 of vPozicIgrok43. The first
            ' match sets it to 1 and ends the scan early.
            a1 = 0 'yes h4
            For j = 0 To myGlobalData.vNumPozicIgrok43 - 1
                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok43(j, 0)
                Select Case myGlobalData.vPos1_1
                    Case vvP0 'h4
                        a1 = 1
                        Exit For
                End Select
            Next j
            ' Only rows whose key is listed in vPozicIgrok4 go on. fAttack has already made sure
            ' this list is not empty.
            For j = 0 To myGlobalData.vNumPozicIgrok4 - 1
                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok4(j)
                Select Case myGlobalData.vPos1_1
                    Case vvP0
                        If Not (myGlobalData.f2.fAdvantage_loss(vvP0)) Then
                            ' fAdvantage_prize is called with column 2 as its second argument and
                            ' the constants -1 and 8. The pick also requires a1 = 0, so a key
                            ' found in *43 can never be chosen through these two tests.
                            If myGlobalData.f2.fAdvantage_prize(vvP4, vvPB, -1, 8) Then
                                If a1 = 0 Then
                                    myGlobalData.vPozicIgrok = vvP4
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                            ' Column 4 is tried first. If both columns qualify, column 4 is
                            ' returned.
                            If myGlobalData.f2.fAdvantage_prize(vvP5, vvPB, -1, 8) Then
                                If a1 = 0 Then
                                    myGlobalData.vPozicIgrok = vvP5
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                            ' The linked-rows rule runs only when Igrok is "0". It uses the same
                            ' counting scheme as the opponent scan in
                            ' fProtection_33_K3_4Z_or_3_or_FineTuning.
                            If myGlobalData.Igrok = "0" Then
                                For k = 0 To myGlobalData.vNumPozicIgrok31 - 1
                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok31(k, 0)
                                    Select Case myGlobalData.vPos1_1
                                        Case vvP4, vvP5
                                            ' vPos2_1 is the column 0 value of the *31 row, which
                                            ' equals vvP4 or vvP5. It is the value returned when
                                            ' the count reaches 2.
                                            myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                            vvP6 = myGlobalData.vPozicIgrok31(k, 1)
                                            vvP7 = myGlobalData.vPozicIgrok31(k, 2)
                                            vvPC = myGlobalData.vPozicIgrok31(k, 3)
                                            myGlobalData.vCountS = 0
                                            myGlobalData.vPos3_1 = -1
                                            For l = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok24(l, 0)
                                                ' Example: for a *31 row [20, 21, 22, 23, x], *24
                                                ' rows keyed 21 and then 22 that pass the column 4
                                                ' test give vCountS 1 (vPos3_1 = 21) and then 2.
                                                ' Another row keyed 21 in between would be skipped.
                                                If Not (myGlobalData.vPos1_1 = myGlobalData.vPos2_1) And Not (myGlobalData.vPos1_1 = myGlobalData.vPos3_1) Then
                                                    Select Case myGlobalData.vPos1_1
                                                        Case vvP6, vvP7, vvPC
                                                            If Not (myGlobalData.vPozicIgrok31(k, 4) = myGlobalData.vPozicIgrok24(l, 2)) And Not (myGlobalData.vPozicIgrok31(k, 4) = myGlobalData.vPozicIgrok24(l, 3)) Then
                                                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                If myGlobalData.vCountS = 1 Then
                                                                    myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                                                End If
                                                                ' Two distinct counted keys are enough to pick the
                                                                ' value, and the search stops immediately without
                                                                ' looking at later rows.
                                                                If myGlobalData.vCountS = 2 Then
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos2_1
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                    End Select
                                                End If
                                            Next l
                                    End Select
                                Next k
                            End If
                        End If
                End Select
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' For each triple in vPozicProtivnik27, this finds a *10 row keyed by one member whose cell in
    ''' vpole7_1 is negative. It then looks for a different member in *26 whose column 1 passes
    ''' fPosRoundPos with some entry of vPozicProtivnik4, and picks that entry.
    ''' </summary>
    Private Sub fProtection_3Z_2B_FineTuning()
        Dim vvk As Integer
        Dim vvH As Integer
        ' The loop counters are the shared fields vvi and vvj, not locals, so their final values
        ' stay in myGlobalData after the method returns.
        For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik27 - 1
            myGlobalData.vPos1 = myGlobalData.vPozicProtivnik27(myGlobalData.vvi, 0)
            myGlobalData.vPos2 = myGlobalData.vPozicProtivnik27(myGlobalData.vvi, 1)
            myGlobalData.vPos3 = myGlobalData.vPozicProtivnik27(myGlobalData.vvi, 2)
            For myGlobalData.vvj = 0 To myGlobalData.vNumPozicProtivnik10 - 1
                ' vPos2_1 is reset for every *10 row. A row that leaves through Exit Select
                ' therefore leaves it at -1.
                myGlobalData.vPos2_1 = -1
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik10(myGlobalData.vvj, 0)
                Select Case myGlobalData.vPos1_1
                    Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                        myGlobalData.vvL = myGlobalData.vPozicProtivnik10(myGlobalData.vvj, 4)
                        ' fRez_N receives vSizePole2 and the *10 row's column 4. Its fields f.j
                        ' and f.i are then used as the row index and the column index into
                        ' vpole7_1, so the call must come before the lookup.
                        myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
                        myGlobalData.vNumL = myGlobalData.vpole7_1(myGlobalData.f.j, myGlobalData.f.i)
                        If myGlobalData.vNumL >= 0 Then
                            Exit Select 'Protivnik<>0
                        End If
                        ' The matched member is stored so the *26 scan below can skip rows keyed
                        ' by it. Only the other members of the triple can produce the pick.
                        myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                        For vvk = 0 To myGlobalData.vNumPozicProtivnik26 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik26(vvk, 0)
                            If Not (myGlobalData.vPos1_1 = myGlobalData.vPos2_1) Then
                                Select Case myGlobalData.vPos1_1
                                    Case myGlobalData.vPos1, myGlobalData.vPos2, myGlobalData.vPos3
                                        For vvH = 0 To myGlobalData.vNumPozicProtivnik4 - 1
                                            ' Entries of vPozicProtivnik4 are tried in order. The
                                            ' first one for which fPosRoundPos is true against the
                                            ' *26 row's column 1 becomes vPozicIgrok.
                                            If myGlobalData.f2.fPosRoundPos(myGlobalData.vPozicProtivnik26(vvk, 1), myGlobalData.vPozicProtivnik4(vvH)) Then
                                                myGlobalData.vPozicIgrok = myGlobalData.vPozicProtivnik4(vvH)
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        Next vvH
                                End Select
                            End If
                        Next vvk
                End Select
            Next myGlobalData.vvj
        Next myGlobalData.vvi
    End Sub
End Class
