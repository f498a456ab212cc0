Partial Public Class myPriv1

    ''' <summary>
    ''' Takes the first opponent 30-cell that is also column 0 of an opponent 29-row, so one move
    ''' blocks the four and the 3D run that row comes from. Table 30 order decides. With no match
    ''' vPozicIgrok and vFlag3 are left as they were.
    ''' </summary>
    Private Sub fProtection_Mass30_Mass29()
        Dim k3 As Int32
        For a14 As Int32 = 0 To myGlobalData.vNumPozicProtivnik30 - 1
            k3 = myGlobalData.vPozicProtivnik30(a14, 0)
            ' Side 1 searches vPozicProtivnik29, and -1 accepts any column 2 of that row.
            If myGlobalData.f2.fCheck_Mass29(k3, 1, -1) Then
                myGlobalData.vPozicIgrok = k3
                vFlag3 = 1 : Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs after fProtection_4 chose vPozicIgrok. That cell stands where fProtection_4_4Z_Mass35
    ''' wants a zone-30 key: column 1 of an opponent zone-20 row whose column 0 is listed in zone 35
    ''' and is next to it (fPosRoundPos). The move then goes to that zone-35 cell, unless Igrok is
    ''' "+" and fCheck_DangerousCagesAtDagger flags it. With no such row the choice stays.
    ''' </summary>
    Private Sub fProtection_4Z_Mass35()
        Dim A30, A31 As Integer
        For i As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            A30 = myGlobalData.vPozicProtivnik20(i, 0)
            A31 = myGlobalData.vPozicProtivnik20(i, 1)
            If A31 = myGlobalData.vPozicIgrok AndAlso myGlobalData.f2.fPosRoundPos(A30, A31) Then
                For i1 As Integer = 0 To myGlobalData.vNumPozicProtivnik35 - 1
                    If myGlobalData.vPozicProtivnik35(i1) = A30 Then
                        If myGlobalData.Igrok = "0" Or (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(A30)) Then
                            myGlobalData.vPozicIgrok = A30
                            vFlag3 = 1
                            Return
                        End If
                    End If
                Next i1
            End If
        Next i
    End Sub

    ''' <summary>
    ''' fAdvantage_prize_2 for a type-1 cell (list 37). The cell must also pass the test of
    ''' fProtection_4_Advantage_prize_3 (the "+" dagger check, at least 4 opponent symbols within
    ''' radius 2, fewer than 3 player symbols within radius 1) and, as in f3_Advantage_prize_3, head
    ''' a player 24-row whose two stones touch each other and one of them touches vPos.
    ''' </summary>
    Private Function fAdvantage_prize_3(ByVal vPos As Integer, ByVal vPosB As Integer) As Boolean
        Dim v2, v3 As Integer
        Dim vNumIgr24 As Integer

        If vPos < 0 Or vPos >= vSizePole2 ^ 2 Then Return 0
        If Not (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPos) = False Or Igrok = "0") Then Return 0
        If f2.fCountSymbolsInRadius(vPos, 2, Protivnik) < 4 Or f2.fCountSymbolsInRadius(vPos, 1, Igrok) >= 3 Then Return 0
        If Not fAdvantage_prize_2(vPos, vPosB) Then Return 0

        For vNumIgr24 = 0 To vNumPozicIgrok24 - 1
            If vPozicIgrok24(vNumIgr24, 0) = vPos Then
                v2 = vPozicIgrok24(vNumIgr24, 2)
                v3 = vPozicIgrok24(vNumIgr24, 3)
                If f2.fPosRoundPos(v2, v3) And (f2.fPosRoundPos(vPos, v2) Or f2.fPosRoundPos(vPos, v3)) Then Return True
            End If
        Next vNumIgr24

        Return False
    End Function

    ''' <summary>
    ''' fAdvantage_prize_2 for a type-0 cell (list 37). The cell must also pass the test of
    ''' fProtection_4_Advantage_prize_4 (the "+" dagger check, at most 4 opponent symbols within
    ''' radius 4, at least 3 player symbols within radius 3, at least 4 "." or "B" cells within
    ''' radius 1) and, as in f3_Advantage_prize_4, head a player 24-row whose column 1 is resolved
    ''' and touches both stones.
    ''' </summary>
    Private Function fAdvantage_prize_4(ByVal vPos As Integer, ByVal vPosB As Integer) As Boolean
        Dim v1, v2, v3 As Integer
        Dim vNumIgr24 As Integer

        If vPos < 0 Or vPos >= vSizePole2 ^ 2 Then Return 0
        If Not (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vPos) = False Or Igrok = "0") Then Return 0
        If f2.fCountSymbolsInRadius(vPos, 4, Protivnik) > 4 Or f2.fCountSymbolsInRadius(vPos, 3, Igrok) < 3 Then Return 0
        If f2.fCountSymbolsInRadius(vPos, 1, ".") + f2.fCountSymbolsInRadius(vPos, 1, "B") < 4 Then Return 0
        If Not fAdvantage_prize_2(vPos, vPosB) Then Return 0

        For vNumIgr24 = 0 To vNumPozicIgrok24 - 1
            If vPozicIgrok24(vNumIgr24, 0) = vPos Then
                v1 = vPozicIgrok24(vNumIgr24, 1)
                v2 = vPozicIgrok24(vNumIgr24, 2)
                v3 = vPozicIgrok24(vNumIgr24, 3)
                If f2.fCourseIsResolved(v1, 2) And f2.fPosRoundPos(v1, v2) And f2.fPosRoundPos(v1, v3) Then Return True
            End If
        Next vNumIgr24

        Return False
    End Function

End Class
