Partial Public Class myPriv1

    ''' <summary>
    ''' A three that leads to a double three. Cell X is column 0 of a 24 row (an open three with
    ''' the stones of columns 2 and 3) and of a 15 row (a two) whose stone, column 3, is not one of
    ''' them. The opponent answers the three on its gap or end cells (columns 1, 4 and 5), and none
    ''' of those may be a free cell (columns 1 and 2) of the 15 row. Cell C, column 1 or 2 of the
    ''' 15 row, must then key a second 24 row whose stones are new and whose gap and end cells avoid
    ''' the answers: C makes a three on the 15 line and opens the second three at once. n = 2 scans
    ''' the vPozicIgrok tables, where fNotToLoseAdvantage must accept every answer and
    ''' fAdvantage_loss must flag none of the other cells (D, the other free cell, and the second
    ''' row's gap and ends); n = 1 scans the vPozicProtivnik tables with fAdvantage_prize and
    ''' fAdvantage_prize_4Z in their place. Any other n does nothing. The first hit writes X to
    ''' vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo3(ByVal n As Integer)
        If n <> 1 And n <> 2 Then Exit Sub
        Dim t24(,) As Integer = If(n = 2, vPozicIgrok24, vPozicProtivnik24)
        Dim t15(,) As Integer = If(n = 2, vPozicIgrok15, vPozicProtivnik15)
        Dim vNum24 As Integer = If(n = 2, vNumPozicIgrok24, vNumPozicProtivnik24)
        Dim vNum15 As Integer = If(n = 2, vNumPozicIgrok15, vNumPozicProtivnik15)
        Dim vX, vG, vS1, vS2, vE1, vE2, vQ, vC, vD, vG2, vE3, vE4 As Integer
        For i24 As Integer = 0 To vNum24 - 1
            vX = t24(i24, 0) : vG = t24(i24, 1) : vS1 = t24(i24, 2) : vS2 = t24(i24, 3)
            vE1 = t24(i24, 4) : vE2 = t24(i24, 5)
            If Not (fSafe(n, vG) And fSafe(n, vE1) And fSafe(n, vE2)) Then Continue For
            For i15 As Integer = 0 To vNum15 - 1
                If t15(i15, 0) <> vX Then Continue For
                vQ = t15(i15, 3)
                ' The two lies on another line, and no answer to the three falls into it.
                If vQ = vS1 Or vQ = vS2 Then Continue For
                For k As Integer = 1 To 2
                    vC = t15(i15, k) : vD = t15(i15, 3 - k)
                    If vC = vG Or vC = vE1 Or vC = vE2 Or vD = vG Or vD = vE1 Or vD = vE2 Then Continue For
                    If Not fFree(n, vD) Then Continue For
                    For j24 As Integer = 0 To vNum24 - 1
                        If t24(j24, 0) <> vC Then Continue For
                        ' The second three stands on a third line.
                        Select Case t24(j24, 2)
                            Case vS1, vS2, vQ : Continue For
                        End Select
                        Select Case t24(j24, 3)
                            Case vS1, vS2, vQ : Continue For
                        End Select
                        vG2 = t24(j24, 1) : vE3 = t24(j24, 4) : vE4 = t24(j24, 5)
                        Select Case vG
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        Select Case vE1
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        Select Case vE2
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        If fFree(n, vG2) And fFree(n, vE3) And fFree(n, vE4) Then
                            vPozicIgrok = vX
                            vFlag3 = 1
                            Exit Sub
                        End If
                    Next j24
                Next k
            Next i15
        Next i24
    End Sub

    ''' <summary>
    ''' A four that leads to a double four. Cell A, column 0 of a 20 row, makes a four, and the
    ''' opponent must take its other cell V (column 1). A also keys a 27 row (a closed three) on
    ''' another line: its stones (columns 3 and 4) are not the four's stones (columns 3 to 5) and
    ''' neither gap (columns 1 and 2) is V. After A and V, gap C of that row makes a second four
    ''' there, ending on the other gap D, and C must key one more 20 row, on a third line (no stone
    ''' of the 27 row), whose other cell W is neither D nor V: C then makes two fours at once. n = 2
    ''' scans the vPozicIgrok tables, with fNotToLoseAdvantage for V and fAdvantage_loss for C; n =
    ''' 1 scans the vPozicProtivnik tables with fAdvantage_prize and fAdvantage_prize_4Z. Any other
    ''' n does nothing. The first hit writes A to vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo24(ByVal n As Integer)
        If n <> 1 And n <> 2 Then Exit Sub
        Dim t20(,) As Integer = If(n = 2, vPozicIgrok20, vPozicProtivnik20)
        Dim t27(,) As Integer = If(n = 2, vPozicIgrok27, vPozicProtivnik27)
        Dim vNum20 As Integer = If(n = 2, vNumPozicIgrok20, vNumPozicProtivnik20)
        Dim vNum27 As Integer = If(n = 2, vNumPozicIgrok27, vNumPozicProtivnik27)
        Dim vA, vV, vS1, vS2, vS3, vT1, vT2, vC, vD, vW As Integer
        For i20 As Integer = 0 To vNum20 - 1
            vA = t20(i20, 0) : vV = t20(i20, 1)
            vS1 = t20(i20, 3) : vS2 = t20(i20, 4) : vS3 = t20(i20, 5)
            If Not fSafe(n, vV) Then Continue For
            For i27 As Integer = 0 To vNum27 - 1
                If t27(i27, 0) <> vA Then Continue For
                vT1 = t27(i27, 3) : vT2 = t27(i27, 4)
                If vT1 = vS1 Or vT1 = vS2 Or vT1 = vS3 Or vT2 = vS1 Or vT2 = vS2 Or vT2 = vS3 Then Continue For
                If t27(i27, 1) = vV Or t27(i27, 2) = vV Then Continue For
                For k As Integer = 1 To 2
                    vC = t27(i27, k) : vD = t27(i27, 3 - k)
                    If Not fFree(n, vC) Then Continue For
                    For j20 As Integer = 0 To vNum20 - 1
                        If t20(j20, 0) <> vC Then Continue For
                        ' The second four stands on a third line and ends away from D and V.
                        vW = t20(j20, 1)
                        If vW = vD Or vW = vV Then Continue For
                        Select Case vT1
                            Case t20(j20, 3), t20(j20, 4), t20(j20, 5) : Continue For
                        End Select
                        Select Case vT2
                            Case t20(j20, 3), t20(j20, 4), t20(j20, 5) : Continue For
                        End Select
                        vPozicIgrok = vA
                        vFlag3 = 1
                        Exit Sub
                    Next j20
                Next k
            Next i27
        Next i20
    End Sub

    ''' <summary>
    ''' A three and a closed three from one cell, leading to a four-three. Cell X keys a 24 row
    ''' (open three: gap column 1, ends columns 4 and 5, stones columns 2 and 3) and a 27 row
    ''' (closed three) whose stones are other ones and whose gaps (columns 1 and 2) are none of the
    ''' answers to the three. Gap C of the 27 row then makes a four, the opponent must take the
    ''' other gap D, and C must key a second 24 row on a third line whose gap and ends avoid D and
    ''' the first answers, so C also opens a three. Every answer, D and the second row's cells must
    ''' pass the side's gate: n = 2 scans the vPozicIgrok tables with fAdvantage_loss, n = 1 the
    ''' vPozicProtivnik tables with fAdvantage_prize_4Z. Any other n does nothing. X must also pass
    ''' fCourseIsResolved_2 (for n = 1 for side 2 too) and, with Igrok "+",
    ''' fCheck_DangerousCagesAtDagger. The first hit writes X to vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo112(ByVal n As Integer)
        If n <> 1 And n <> 2 Then Exit Sub
        Dim t24(,) As Integer = If(n = 2, vPozicIgrok24, vPozicProtivnik24)
        Dim t27(,) As Integer = If(n = 2, vPozicIgrok27, vPozicProtivnik27)
        Dim vNum24 As Integer = If(n = 2, vNumPozicIgrok24, vNumPozicProtivnik24)
        Dim vNum27 As Integer = If(n = 2, vNumPozicIgrok27, vNumPozicProtivnik27)
        Dim vX, vG, vS1, vS2, vE1, vE2, vT1, vT2, vC, vD, vG2, vE3, vE4 As Integer
        For i24 As Integer = 0 To vNum24 - 1
            vX = t24(i24, 0) : vG = t24(i24, 1) : vS1 = t24(i24, 2) : vS2 = t24(i24, 3)
            vE1 = t24(i24, 4) : vE2 = t24(i24, 5)
            If Not (fFree(n, vG) And fFree(n, vE1) And fFree(n, vE2)) Then Continue For
            For i27 As Integer = 0 To vNum27 - 1
                If t27(i27, 0) <> vX Then Continue For
                vT1 = t27(i27, 3) : vT2 = t27(i27, 4)
                If vT1 = vS1 Or vT1 = vS2 Or vT2 = vS1 Or vT2 = vS2 Then Continue For
                For k As Integer = 1 To 2
                    vC = t27(i27, k) : vD = t27(i27, 3 - k)
                    If vC = vG Or vC = vE1 Or vC = vE2 Or vD = vG Or vD = vE1 Or vD = vE2 Then Continue For
                    If Not fFree(n, vD) Then Continue For
                    For j24 As Integer = 0 To vNum24 - 1
                        If t24(j24, 0) <> vC Then Continue For
                        Select Case t24(j24, 2)
                            Case vS1, vS2, vT1, vT2 : Continue For
                        End Select
                        Select Case t24(j24, 3)
                            Case vS1, vS2, vT1, vT2 : Continue For
                        End Select
                        vG2 = t24(j24, 1) : vE3 = t24(j24, 4) : vE4 = t24(j24, 5)
                        Select Case vD
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        Select Case vG
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        Select Case vE1
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        Select Case vE2
                            Case vG2, vE3, vE4 : Continue For
                        End Select
                        If fFree(n, vG2) And fFree(n, vE3) And fFree(n, vE4) Then
                            If f2.fCourseIsResolved_2(vX, n) And (n = 2 OrElse f2.fCourseIsResolved_2(vX, 2)) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vX)) Or Igrok = "0") Then
                                vPozicIgrok = vX
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    Next j24
                Next k
            Next i27
        Next i24
    End Sub

    ''' <summary>
    ''' A four that leads to a double three. Cell A, column 0 of a 20 row, makes a four and the
    ''' opponent must take V (column 1). A also keys a 15 row (a two) on another line: its stone
    ''' (column 3) is not a stone of the four and neither free cell (columns 1 and 2) is V. After A
    ''' and V, free cell C makes a three on that line, and C must key a 24 row on a third line whose
    ''' stones are new and whose gap and ends (columns 1, 4 and 5) avoid V, so C opens a second
    ''' three. V, the other free cell, the 15 row's ends (columns 6 and 7) and the 24 row's cells
    ''' must pass the side's gate: n = 2 scans the vPozicIgrok tables with fAdvantage_loss, n = 1
    ''' the vPozicProtivnik tables with fAdvantage_prize_4Z. Any other n does nothing. A must also
    ''' pass fCourseIsResolved_2 (for n = 1 for side 2 too) and, with Igrok "+",
    ''' fCheck_DangerousCagesAtDagger. The first hit writes A to vPozicIgrok and sets vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo119(ByVal n As Integer)
        If n <> 1 And n <> 2 Then Exit Sub
        Dim t20(,) As Integer = If(n = 2, vPozicIgrok20, vPozicProtivnik20)
        Dim t15(,) As Integer = If(n = 2, vPozicIgrok15, vPozicProtivnik15)
        Dim t24(,) As Integer = If(n = 2, vPozicIgrok24, vPozicProtivnik24)
        Dim vNum20 As Integer = If(n = 2, vNumPozicIgrok20, vNumPozicProtivnik20)
        Dim vNum15 As Integer = If(n = 2, vNumPozicIgrok15, vNumPozicProtivnik15)
        Dim vNum24 As Integer = If(n = 2, vNumPozicIgrok24, vNumPozicProtivnik24)
        Dim vA, vV, vS1, vS2, vS3, vQ, vC, vD As Integer
        For i20 As Integer = 0 To vNum20 - 1
            vA = t20(i20, 0) : vV = t20(i20, 1)
            vS1 = t20(i20, 3) : vS2 = t20(i20, 4) : vS3 = t20(i20, 5)
            If Not fFree(n, vV) Then Continue For
            For i15 As Integer = 0 To vNum15 - 1
                If t15(i15, 0) <> vA Then Continue For
                vQ = t15(i15, 3)
                Select Case vQ
                    Case vS1, vS2, vS3 : Continue For
                End Select
                If t15(i15, 1) = vV Or t15(i15, 2) = vV Then Continue For
                If Not (fFree(n, t15(i15, 6)) And fFree(n, t15(i15, 7))) Then Continue For
                For k As Integer = 1 To 2
                    vC = t15(i15, k) : vD = t15(i15, 3 - k)
                    If Not fFree(n, vD) Then Continue For
                    For j24 As Integer = 0 To vNum24 - 1
                        If t24(j24, 0) <> vC Then Continue For
                        Select Case t24(j24, 2)
                            Case vS1, vS2, vS3, vQ : Continue For
                        End Select
                        Select Case t24(j24, 3)
                            Case vS1, vS2, vS3, vQ : Continue For
                        End Select
                        Select Case vV
                            Case t24(j24, 1), t24(j24, 4), t24(j24, 5) : Continue For
                        End Select
                        If fFree(n, t24(j24, 1)) And fFree(n, t24(j24, 4)) And fFree(n, t24(j24, 5)) Then
                            If f2.fCourseIsResolved_2(vA, n) And (n = 2 OrElse f2.fCourseIsResolved_2(vA, 2)) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vA)) Or Igrok = "0") Then
                                vPozicIgrok = vA
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    Next j24
                Next k
            Next i15
        Next i20
    End Sub

    ''' <summary>
    ''' A cell the opponent is made to take must give him nothing: n = 2 asks fNotToLoseAdvantage,
    ''' n = 1 fAdvantage_prize.
    ''' </summary>
    Private Function fSafe(ByVal n As Integer, ByVal vPos As Integer) As Boolean
        If n = 2 Then Return f2.fNotToLoseAdvantage(vPos, -1, -1, 0)
        Return Not f2.fAdvantage_prize(vPos, -1, -1, 0)
    End Function

    ''' <summary>
    ''' A cell of ours must not be one of his threat cells: n = 2 asks fAdvantage_loss, n = 1
    ''' fAdvantage_prize_4Z.
    ''' </summary>
    Private Function fFree(ByVal n As Integer, ByVal vPos As Integer) As Boolean
        If n = 2 Then Return Not f2.fAdvantage_loss(vPos)
        Return Not f2.fAdvantage_prize_4Z(vPos)
    End Function
End Class
