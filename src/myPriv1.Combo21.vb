Partial Public Class myPriv1
    ''' <summary>
    ''' Searches four linked rows of position tables for a combination that passes every check. On
    ''' the first hit it stores one table value in myGlobalData.vPozicIgrok, sets vFlag3 to 1 and
    ''' returns. With n = 2 it reads the vPozicIgrok24/vPozicIgrok15 tables and tests Igrok; with n
    ''' = 1 it reads the vPozicProtivnik24/vPozicProtivnik15 tables and tests Protivnik; any other n
    ''' does nothing. Because the search is four nested loops, worst-case work grows with the square
    ''' of each table's row count.
    ''' </summary>
    Private Sub fCombo21(ByVal n As Integer)
        ' Suffixes _1 and _2 hold values from two rows of the 24-table, and _3 and _4 from two
        ' rows of the 15-table. Each group is refilled only when its own loop advances, so an
        ' outer row's values stay valid while the inner loops run.
        Dim Karta1_1 As Integer
        Dim Karta2_1 As Integer
        Dim Karta3_1 As Integer
        Dim Karta4_1 As Integer
        Dim Nomer1_1 As Integer
        Dim Nomer4_1 As Integer
        Dim Karta1_2 As Integer
        Dim Karta2_2 As Integer
        Dim Karta3_2 As Integer
        Dim Karta4_2 As Integer
        Dim Nomer1_2 As Integer
        Dim Nomer4_2 As Integer
        Dim Karta1_3 As Integer
        Dim Karta2_3 As Integer
        Dim Karta3_3 As Integer
        Dim Karta4_3 As Integer
        Dim Nomer1_3 As Integer
        Dim Nomer4_3 As Integer
        Dim Karta1_4 As Integer
        Dim Karta2_4 As Integer
        Dim Karta3_4 As Integer
        Dim Karta4_4 As Integer
        Dim Nomer1_4 As Integer
        Dim Nomer4_4 As Integer
        ' vResult1_1 comes from column 6 of the first row and vResult1_4 from column 8 of the
        ' fourth row; only the final sign test reads them.
        Dim vResult1_1 As Integer
        Dim vResult1_4 As Integer
        Dim x As Integer
        Dim pos As Integer
        Dim pos3 As Integer
        Dim pos4 As Integer
        ' vUzel and b1 are 0/1 flags that are reset before each use. b2 keeps whichever card of
        ' the fourth row did not match the first row.
        Dim vUzel As Integer
        Dim b1 As Integer
        Dim b2 As Integer
        'Форматы оставления туза для последующего снятия туза с руки другого игрока из редутирущей позиции 
        'Форматы вскрытия
        If n = 2 Then
            ' Rows of the 24-table use columns 0, 1, 4 and 5 for Karta1 to Karta4, columns 2 and 3
            ' for Nomer1 and Nomer4, and column 6 for the result. A count of zero runs no pass,
            ' because For 0 To -1 is empty.
            For x = 0 To myGlobalData.vNumPozicIgrok24 - 1 'Позиция с тузами первого игрока
                Karta1_1 = myGlobalData.vPozicIgrok24(x, 0)
                Karta2_1 = myGlobalData.vPozicIgrok24(x, 1)
                Karta3_1 = myGlobalData.vPozicIgrok24(x, 4)
                Karta4_1 = myGlobalData.vPozicIgrok24(x, 5)
                Nomer1_1 = myGlobalData.vPozicIgrok24(x, 2)
                Nomer4_1 = myGlobalData.vPozicIgrok24(x, 3)
                vResult1_1 = myGlobalData.vPozicIgrok24(x, 6)
                ' All four Karta values of the first row must make fAdvantage_loss return False.
                ' The And operator, unlike AndAlso, evaluates every call on the line, so each call
                ' still runs after one has failed.
                If myGlobalData.f2.fAdvantage_loss(Karta1_1) = False And myGlobalData.f2.fAdvantage_loss(Karta2_1) = False And myGlobalData.f2.fAdvantage_loss(Karta3_1) = False And myGlobalData.f2.fAdvantage_loss(Karta4_1) = False Then
                    ' The second row comes from the same table and can be the row at index x. The
                    ' next check drops that case because its Karta1 equals Karta1_1.
                    For pos = 0 To myGlobalData.vNumPozicIgrok24 - 1 'Все редутируюшие позиции второго игрока
                        Karta1_2 = myGlobalData.vPozicIgrok24(pos, 0)
                        Karta2_2 = myGlobalData.vPozicIgrok24(pos, 1)
                        Karta3_2 = myGlobalData.vPozicIgrok24(pos, 4)
                        Karta4_2 = myGlobalData.vPozicIgrok24(pos, 5)
                        Nomer1_2 = myGlobalData.vPozicIgrok24(pos, 2)
                        Nomer4_2 = myGlobalData.vPozicIgrok24(pos, 3)
                        ' The second row must have a different Karta1 and must not carry the same
                        ' Nomer pair as the first, in either order. For example, with first-row
                        ' numbers (3, 7), a second row with (3, 7) or (7, 3) is rejected here,
                        ' while (7, 5) goes on.
                        If Karta1_1 <> Karta1_2 And Not (Nomer1_2 = Nomer1_1 And Nomer4_2 = Nomer4_1) And Not (Nomer1_2 = Nomer4_1 And Nomer4_2 = Nomer1_1) Then
                            ' vUzel becomes 1 when either number of the second row equals either
                            ' number of the first. Continuing the example, (7, 5) shares 7 and
                            ' sets it, while (5, 9) shares nothing, leaves it at 0 and is skipped.
                            ' The first If always passes because vUzel was just cleared.
                            vUzel = 0
                            If vUzel = 0 Then
                                Select Case Nomer1_2
                                    Case Nomer1_1, Nomer4_1
                                        vUzel = 1
                                End Select
                            End If
                            If vUzel = 0 Then
                                Select Case Nomer4_2
                                    Case Nomer1_1, Nomer4_1
                                        vUzel = 1
                                End Select
                            End If
                            If vUzel = 1 Then
                                ' Each of the second row's four Karta values must make
                                ' fNotToLoseAdvantage return True. The second row's Nomer1 is
                                ' passed as the second argument, with -1 and 2 as the last two.
                                If myGlobalData.f2.fNotToLoseAdvantage(Karta1_2, Nomer1_2, -1, 2) And _
                                   myGlobalData.f2.fNotToLoseAdvantage(Karta2_2, Nomer1_2, -1, 2) And _
                                   myGlobalData.f2.fNotToLoseAdvantage(Karta3_2, Nomer1_2, -1, 2) And _
                                   myGlobalData.f2.fNotToLoseAdvantage(Karta4_2, Nomer1_2, -1, 2) Then
                                    ' The 15-table's columns are read differently: column 3 is
                                    ' Karta1, columns 1, 2 and 6 are Karta2 to Karta4, column 7 is
                                    ' Nomer1, and column 0 is Nomer4.
                                    For pos3 = 0 To myGlobalData.vNumPozicIgrok15 - 1 'Позиция с тузом третьего участника
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(pos3, 0)
                                        ' Column 0 of the third row links it to the second row and
                                        ' must equal that row's Karta1 or Karta2. The value passes
                                        ' through the shared myGlobalData.vPos1_1, which the inner
                                        ' loop overwrites.
                                        Select Case myGlobalData.vPos1_1
                                            Case Karta1_2, Karta2_2
                                                Karta1_3 = myGlobalData.vPozicIgrok15(pos3, 3)
                                                Karta2_3 = myGlobalData.vPozicIgrok15(pos3, 1)
                                                Karta3_3 = myGlobalData.vPozicIgrok15(pos3, 2)
                                                Karta4_3 = myGlobalData.vPozicIgrok15(pos3, 6)
                                                Nomer1_3 = myGlobalData.vPozicIgrok15(pos3, 7)
                                                Nomer4_3 = myGlobalData.vPozicIgrok15(pos3, 0)
                                                ' The third row's Karta1 must differ from all four
                                                ' Nomer values of the first two rows. Its Karta2,
                                                ' Karta3, Karta4 and Nomer1 must each pass
                                                ' fNotToLoseAdvantage with -1, -1 and 2.
                                                If Karta1_3 <> Nomer1_2 And Karta1_3 <> Nomer4_2 And Karta1_3 <> Nomer1_1 And Karta1_3 <> Nomer4_1 And myGlobalData.f2.fNotToLoseAdvantage(Karta2_3, -1, -1, 2) And myGlobalData.f2.fNotToLoseAdvantage(Karta3_3, -1, -1, 2) And myGlobalData.f2.fNotToLoseAdvantage(Karta4_3, -1, -1, 2) And myGlobalData.f2.fNotToLoseAdvantage(Nomer1_3, -1, -1, 2) Then
                                                    ' The linking value is copied to vPos2_1 before the
                                                    ' fourth-row loop reuses vPos1_1. A match writes
                                                    ' this copy to vPozicIgrok, so without it the fourth
                                                    ' row's column 0 would be stored instead.
                                                    myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                                    ' The fourth row comes from the same 15-table as the
                                                    ' third and can be the third row itself; the Karta1
                                                    ' comparison further down excludes that case.
                                                    For pos4 = 0 To myGlobalData.vNumPozicIgrok15 - 1 'Позиция с тузом четвертого участника
                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(pos4, 0)
                                                        ' Column 0 of the fourth row must equal the third
                                                        ' row's Karta2 or Karta3. This chains it to the
                                                        ' third row in the same way the third row is chained
                                                        ' to the second.
                                                        Select Case myGlobalData.vPos1_1
                                                            Case Karta2_3, Karta3_3
                                                                Karta1_4 = myGlobalData.vPozicIgrok15(pos4, 3)
                                                                Karta2_4 = myGlobalData.vPozicIgrok15(pos4, 1)
                                                                Karta3_4 = myGlobalData.vPozicIgrok15(pos4, 2)
                                                                Karta4_4 = myGlobalData.vPozicIgrok15(pos4, 6)
                                                                Nomer1_4 = myGlobalData.vPozicIgrok15(pos4, 7)
                                                                Nomer4_4 = myGlobalData.vPozicIgrok15(pos4, 0)
                                                                vResult1_4 = myGlobalData.vPozicIgrok15(pos4, 8)
                                                                ' Requiring a different Karta1 keeps the fourth row
                                                                ' from being the third row read a second time.
                                                                If Karta1_4 <> Karta1_3 Then
                                                                    ' The fourth row's Karta2 or Karta3 must equal the
                                                                    ' first row's Karta1 or Karta2, and b2 takes the
                                                                    ' other of the two. Karta2_4 is tried first, so if
                                                                    ' both match, b2 is Karta3_4. For instance, Karta2_4
                                                                    ' = Karta1_1 gives b2 = Karta3_4, and b2 becomes
                                                                    ' Karta2_4 only when Karta3_4 alone matches.
                                                                    b1 = 0
                                                                    If b1 = 0 Then
                                                                        Select Case Karta2_4
                                                                            Case Karta1_1, Karta2_1
                                                                                b1 = 1
                                                                                b2 = Karta3_4
                                                                        End Select
                                                                    End If
                                                                    If b1 = 0 Then
                                                                        Select Case Karta3_4
                                                                            Case Karta1_1, Karta2_1
                                                                                b1 = 1
                                                                                b2 = Karta2_4
                                                                        End Select
                                                                    End If
                                                                    If b1 = 1 Then
                                                                        ' Karta1_4 must differ from the four Nomer values,
                                                                        ' and b2, Karta4_4 and Nomer1_4 must make
                                                                        ' fAdvantage_loss return False. In VB, And binds
                                                                        ' tighter than Or, so the last part reads Igrok =
                                                                        ' "0" Or (Igrok = "+" And either result is 1). Igrok
                                                                        ' "0" passes this part whatever the results. Igrok
                                                                        ' "+" passes with vResult1_1 = 0 and vResult1_4 = 1,
                                                                        ' but fails when both results are 0.
                                                                        If Karta1_4 <> Nomer1_2 And Karta1_4 <> Nomer4_2 And Karta1_4 <> Nomer1_1 And Karta1_4 <> Nomer4_1 And myGlobalData.f2.fAdvantage_loss(b2) = False And myGlobalData.f2.fAdvantage_loss(Karta4_4) = False And myGlobalData.f2.fAdvantage_loss(Nomer1_4) = False And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And (vResult1_1 = 1 Or vResult1_4 = 1)) Then
                                                                            ' The first combination in loop order wins: the
                                                                            ' stored value is the third row's column 0, vFlag3
                                                                            ' is set, and Exit Sub skips all remaining
                                                                            ' candidates. When nothing qualifies, vPozicIgrok
                                                                            ' and vFlag3 keep their previous values, although
                                                                            ' vPos1_1 and vPos2_1 may already have been
                                                                            ' overwritten.
                                                                            myGlobalData.vPozicIgrok = myGlobalData.vPos2_1
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        ' This is the same four-row search over the vPozicProtivnik tables, with the same column
        ' layouts, links and Karta/Nomer comparisons; only the f2 tests and the sign field differ.
        If n = 1 Then
            For x = 0 To myGlobalData.vNumPozicProtivnik24 - 1 'Позиция с тузами первого игрока
                Karta1_1 = myGlobalData.vPozicProtivnik24(x, 0)
                Karta2_1 = myGlobalData.vPozicProtivnik24(x, 1)
                Karta3_1 = myGlobalData.vPozicProtivnik24(x, 4)
                Karta4_1 = myGlobalData.vPozicProtivnik24(x, 5)
                Nomer1_1 = myGlobalData.vPozicProtivnik24(x, 2)
                Nomer4_1 = myGlobalData.vPozicProtivnik24(x, 3)
                vResult1_1 = myGlobalData.vPozicProtivnik24(x, 6)
                ' Where the n = 2 branch calls fAdvantage_loss, this branch requires
                ' fAdvantage_prize_4Z to return False for each of the first row's four Karta
                ' values.
                If myGlobalData.f2.fAdvantage_prize_4Z(Karta1_1) = False And myGlobalData.f2.fAdvantage_prize_4Z(Karta2_1) = False And myGlobalData.f2.fAdvantage_prize_4Z(Karta3_1) = False And myGlobalData.f2.fAdvantage_prize_4Z(Karta4_1) = False Then
                    For pos = 0 To myGlobalData.vNumPozicProtivnik24 - 1 'Все редутируюшие позиции второго игрока
                        Karta1_2 = myGlobalData.vPozicProtivnik24(pos, 0)
                        Karta2_2 = myGlobalData.vPozicProtivnik24(pos, 1)
                        Karta3_2 = myGlobalData.vPozicProtivnik24(pos, 4)
                        Karta4_2 = myGlobalData.vPozicProtivnik24(pos, 5)
                        Nomer1_2 = myGlobalData.vPozicProtivnik24(pos, 2)
                        Nomer4_2 = myGlobalData.vPozicProtivnik24(pos, 3)
                        If Karta1_1 <> Karta1_2 And Not (Nomer1_2 = Nomer1_1 And Nomer4_2 = Nomer4_1) And Not (Nomer1_2 = Nomer4_1 And Nomer4_2 = Nomer1_1) Then
                            vUzel = 0
                            If vUzel = 0 Then
                                Select Case Nomer1_2
                                    Case Nomer1_1, Nomer4_1
                                        vUzel = 1
                                End Select
                            End If
                            If vUzel = 0 Then
                                Select Case Nomer4_2
                                    Case Nomer1_1, Nomer4_1
                                        vUzel = 1
                                End Select
                            End If
                            If vUzel = 1 Then
                                ' Here the second row's Karta values must make fAdvantage_prize
                                ' return False. It gets the same arguments that the n = 2 branch
                                ' passes to fNotToLoseAdvantage, which must return True there.
                                If myGlobalData.f2.fAdvantage_prize(Karta1_2, Nomer1_2, -1, 2) = False And myGlobalData.f2.fAdvantage_prize(Karta2_2, Nomer1_2, -1, 2) = False And myGlobalData.f2.fAdvantage_prize(Karta3_2, Nomer1_2, -1, 2) = False And myGlobalData.f2.fAdvantage_prize(Karta4_2, Nomer1_2, -1, 2) = False Then
                                    For pos3 = 0 To myGlobalData.vNumPozicProtivnik15 - 1 'Позиция с тузом третьего участника
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(pos3, 0)
                                        Select Case myGlobalData.vPos1_1
                                            Case Karta1_2, Karta2_2
                                                Karta1_3 = myGlobalData.vPozicProtivnik15(pos3, 3)
                                                Karta2_3 = myGlobalData.vPozicProtivnik15(pos3, 1)
                                                Karta3_3 = myGlobalData.vPozicProtivnik15(pos3, 2)
                                                Karta4_3 = myGlobalData.vPozicProtivnik15(pos3, 6)
                                                Nomer1_3 = myGlobalData.vPozicProtivnik15(pos3, 7)
                                                Nomer4_3 = myGlobalData.vPozicProtivnik15(pos3, 0)
                                                ' The Karta1 exclusions match the n = 2 branch, and
                                                ' fAdvantage_prize must return False for Karta2_3,
                                                ' Karta3_3, Karta4_3 and Nomer1_3.
                                                If Karta1_3 <> Nomer1_2 And Karta1_3 <> Nomer4_2 And Karta1_3 <> Nomer1_1 And Karta1_3 <> Nomer4_1 And myGlobalData.f2.fAdvantage_prize(Karta2_3, -1, -1, 2) = False And myGlobalData.f2.fAdvantage_prize(Karta3_3, -1, -1, 2) = False And myGlobalData.f2.fAdvantage_prize(Karta4_3, -1, -1, 2) = False And myGlobalData.f2.fAdvantage_prize(Nomer1_3, -1, -1, 2) = False Then
                                                    ' The value is saved for the same reason as in the n
                                                    ' = 2 branch, because the loop below overwrites
                                                    ' myGlobalData.vPos1_1.
                                                    myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                                                    For pos4 = 0 To myGlobalData.vNumPozicProtivnik15 - 1 'Позиция с тузом четвертого участника
                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(pos4, 0)
                                                        Select Case myGlobalData.vPos1_1
                                                            Case Karta2_3, Karta3_3
                                                                Karta1_4 = myGlobalData.vPozicProtivnik15(pos4, 3)
                                                                Karta2_4 = myGlobalData.vPozicProtivnik15(pos4, 1)
                                                                Karta3_4 = myGlobalData.vPozicProtivnik15(pos4, 2)
                                                                Karta4_4 = myGlobalData.vPozicProtivnik15(pos4, 6)
                                                                Nomer1_4 = myGlobalData.vPozicProtivnik15(pos4, 7)
                                                                Nomer4_4 = myGlobalData.vPozicProtivnik15(pos4, 0)
                                                                vResult1_4 = myGlobalData.vPozicProtivnik15(pos4, 8)
                                                                If Karta1_4 <> Karta1_3 Then
                                                                    b1 = 0
                                                                    If b1 = 0 Then
                                                                        Select Case Karta2_4
                                                                            Case Karta1_1, Karta2_1
                                                                                b1 = 1
                                                                                b2 = Karta3_4
                                                                        End Select
                                                                    End If
                                                                    If b1 = 0 Then
                                                                        Select Case Karta3_4
                                                                            Case Karta1_1, Karta2_1
                                                                                b1 = 1
                                                                                b2 = Karta2_4
                                                                        End Select
                                                                    End If
                                                                    If b1 = 1 Then
                                                                        ' The sign test reads Protivnik instead of Igrok and
                                                                        ' follows the same precedence: "0" passes, while "+"
                                                                        ' needs vResult1_1 or vResult1_4 to equal 1.
                                                                        ' fAdvantage_prize_4Z takes the place of
                                                                        ' fAdvantage_loss for b2, Karta4_4 and Nomer1_4.
                                                                        If Karta1_4 <> Nomer1_2 And Karta1_4 <> Nomer4_2 And Karta1_4 <> Nomer1_1 And Karta1_4 <> Nomer4_1 And myGlobalData.f2.fAdvantage_prize_4Z(b2) = False And myGlobalData.f2.fAdvantage_prize_4Z(Karta4_4) = False And myGlobalData.f2.fAdvantage_prize_4Z(Nomer1_4) = False And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And (vResult1_1 = 1 Or vResult1_4 = 1)) Then
                                                                            ' The match is written to the same vPozicIgrok field
                                                                            ' as in the n = 2 branch, and vFlag3 is set before
                                                                            ' the early exit.
                                                                            myGlobalData.vPozicIgrok = myGlobalData.vPos2_1
                                                                            vFlag3 = 1
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                        End Select
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
End Class
