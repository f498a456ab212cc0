Partial Public Class myPriv1
    ''' <summary>
    ''' n = 2 joins the Igrok 20 and 16 tables, n = 1 the Protivnik ones; any other n does nothing.
    ''' A 20 row (column 0 the cell that makes the four, column 1 the cell left for the answer) is
    ''' joined on column 0 to the 16 rows of the same cell. The first cell whose answer passes the
    ''' side's check and falls on none of the 16 row's empty cells (columns 1, 3 and 4), and whose
    ''' cells in columns 3 and 4 pass the check too, becomes the move. Table 16 is filled only for
    ''' a side playing "0". With no match, vFlag3 and vPozicIgrok stay as they were.
    ''' </summary>
    Private Sub fMass20_Mass16(ByVal n As Integer)
        Dim i, j, a, c, p1, p3, p4 As Integer
        If n = 2 Then
            For i = 0 To vNumPozicIgrok20 - 1
                a = vPozicIgrok20(i, 0)
                c = vPozicIgrok20(i, 1)
                If f2.fAdvantage_loss(c) = False And f2.fCourseIsResolved(a, n) Then
                    For j = 0 To vNumPozicIgrok16 - 1
                        If vPozicIgrok16(j, 0) = a Then
                            p1 = vPozicIgrok16(j, 1)
                            p3 = vPozicIgrok16(j, 3)
                            p4 = vPozicIgrok16(j, 4)
                            ' The answer to the four must not take a cell the 16 row still needs.
                            If c <> p1 And c <> p3 And c <> p4 And f2.fNotToLoseAdvantage(p3, -1, -1, 0) And f2.fNotToLoseAdvantage(p4, -1, -1, 0) Then
                                vPozicIgrok = a
                                vFlag3 = 1
                                Return
                            End If
                        End If
                    Next
                End If
            Next
        ElseIf n = 1 Then
            For i = 0 To vNumPozicProtivnik20 - 1
                a = vPozicProtivnik20(i, 0)
                c = vPozicProtivnik20(i, 1)
                If f2.fAdvantage_prize_4Z(c) = False And f2.fCourseIsResolved(a, n) Then
                    For j = 0 To vNumPozicProtivnik16 - 1
                        If vPozicProtivnik16(j, 0) = a Then
                            p1 = vPozicProtivnik16(j, 1)
                            p3 = vPozicProtivnik16(j, 3)
                            p4 = vPozicProtivnik16(j, 4)
                            ' As in fMass45_Mass24, the opponent's cells count when
                            ' fAdvantage_prize is False; the cell is taken from the opponent.
                            If c <> p1 And c <> p3 And c <> p4 And f2.fAdvantage_prize(p3, -1, -1, 0) = False And f2.fAdvantage_prize(p4, -1, -1, 0) = False Then
                                vPozicIgrok = a
                                vFlag3 = 1
                                Return
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs only when Protivnik is "+", the only side for which table 45 is filled. The first
    ''' Protivnik45 cell (column 0) that also heads an Igrok24 row is played: it makes the player's
    ''' three and takes the opponent's cell. The cell must be resolved for the player, and the 24
    ''' row's answer cells (columns 1, 4 and 5) must give no fAdvantage_loss. With no match, vFlag3
    ''' and vPozicIgrok stay as they were.
    ''' </summary>
    Private Sub fMass24Igrok_Mass45Protivnik_Loss()
        Dim i, j, a As Integer
        If Protivnik = "+" Then
            For i = 0 To vNumPozicProtivnik45 - 1
                a = vPozicProtivnik45(i, 0)
                For j = 0 To vNumPozicIgrok24 - 1
                    If vPozicIgrok24(j, 0) = a Then
                        If f2.fCourseIsResolved(a, 2) And f2.fAdvantage_loss(vPozicIgrok24(j, 1)) = False And f2.fAdvantage_loss(vPozicIgrok24(j, 4)) = False And f2.fAdvantage_loss(vPozicIgrok24(j, 5)) = False Then
                            vPozicIgrok = a
                            vFlag3 = 1
                            Return
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Check and fine tuning on the player's tables. Only n = 2 is searched (the only value the
    ''' search passes); any other n does nothing. A 13 row gives four cells of one line (columns 0,
    ''' 3, 4 and 5) and two gate cells (columns 8 and 9). The move is a 20 cell among the four (the
    ''' check) whose answer, column 1, loses no advantage, when another of the four heads a 24 row
    ''' (the three that follows) whose answer cells, columns 1, 4 and 5, pass fNotToLoseAdvantage
    ''' against its column 2 and none of which is the answer to the check. The first such cell goes
    ''' into vPozicIgrok and vFlag3 becomes 1; with none, both stay as they were.
    ''' </summary>
    Private Sub fCombo77(ByVal n As Integer)
        Dim i, k, k1, i1, i2, i3, j1, t2, t4, x, x1, x4, x5, x6 As Integer
        If n = 2 Then
            For i = 0 To myGlobalData.vNumPozicIgrok13 - 1
                i1 = myGlobalData.vPozicIgrok13(i, 0)
                i2 = myGlobalData.vPozicIgrok13(i, 3)
                i3 = myGlobalData.vPozicIgrok13(i, 4)
                j1 = myGlobalData.vPozicIgrok13(i, 5)
                If f2.fAdvantage_loss(myGlobalData.vPozicIgrok13(i, 8)) = False And f2.fAdvantage_loss(myGlobalData.vPozicIgrok13(i, 9)) = False Then
                    For k = 0 To myGlobalData.vNumPozicIgrok20 - 1
                        t2 = myGlobalData.vPozicIgrok20(k, 0)
                        t4 = myGlobalData.vPozicIgrok20(k, 1)
                        Select Case t2
                            Case i1, i2, i3, j1
                                If f2.fAdvantage_loss(t4) = False Then
                                    For k1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        x = myGlobalData.vPozicIgrok24(k1, 0)
                                        ' The three is made on one of the other cells of the 13
                                        ' row, never on the check cell or on its answer.
                                        If x <> t2 And x <> t4 And (x = i1 Or x = i2 Or x = i3 Or x = j1) Then
                                            x1 = myGlobalData.vPozicIgrok24(k1, 1)
                                            x4 = myGlobalData.vPozicIgrok24(k1, 4)
                                            x5 = myGlobalData.vPozicIgrok24(k1, 5)
                                            x6 = myGlobalData.vPozicIgrok24(k1, 2)
                                            If t4 <> x1 And t4 <> x4 And t4 <> x5 And f2.fNotToLoseAdvantage(x1, x6, -1, 0) And f2.fNotToLoseAdvantage(x4, x6, -1, 0) And f2.fNotToLoseAdvantage(x5, x6, -1, 0) Then
                                                myGlobalData.vPozicIgrok = t2
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub
End Class
