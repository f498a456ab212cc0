Partial Public Class myPriv1

    ''' <summary>
    ''' Chains two table-13 rows (11B and 21B) through a table-20 row (4Z), a table-27 row (3Z) and
    ''' a table-15 row (2). The 11B row holds the keys of the 4Z, 3Z and 2 rows in three different
    ''' cells (columns 0, 3, 4, 5). The 21B row is another table-13 row that holds a cell of the 2
    ''' row and a different cell of the 3Z row (columns 1 and 2 of each), and none of the three
    ''' keys. The two cells of the 21B row left over are recorded as type 10 with the 4Z and 3Z
    ''' keys, each only when the other does not lose the advantage. The player pass records with
    ''' 2, then the opponent pass with 1, which tests fAdvantage_prize_4Z where the player tests
    ''' fAdvantage_loss.
    ''' </summary>
    Private Sub fF11B_4Z_3Z_2_Plus_2_21B_Plus_21B_3Z()
        Dim i13, i20, i27, i15, j13, k As Integer
        Dim A1, A2, A3, A4 As Integer
        Dim B(3) As Integer
        Dim vKey4Z, vKey3Z, vKey2 As Integer
        Dim vCell2, vCell3Z As Integer
        Dim S1, S2 As Integer

        For i13 = 0 To vNumPozicIgrok13 - 1
            A1 = vPozicIgrok13(i13, 0) : A2 = vPozicIgrok13(i13, 3) : A3 = vPozicIgrok13(i13, 4) : A4 = vPozicIgrok13(i13, 5)
            If Not f2.fAdvantage_loss(vPozicIgrok13(i13, 8)) And Not f2.fAdvantage_loss(vPozicIgrok13(i13, 9)) Then
                For i20 = 0 To vNumPozicIgrok20 - 1
                    vKey4Z = vPozicIgrok20(i20, 0)
                    Select Case vKey4Z
                        Case A1, A2, A3, A4
                            If Not f2.fAdvantage_loss(vPozicIgrok20(i20, 1)) Then
                                For i27 = 0 To vNumPozicIgrok27 - 1
                                    vKey3Z = vPozicIgrok27(i27, 0)
                                    Select Case vKey3Z
                                        Case A1, A2, A3, A4
                                            If vKey3Z <> vKey4Z And Not f2.fAdvantage_loss(vPozicIgrok27(i27, 1)) And Not f2.fAdvantage_loss(vPozicIgrok27(i27, 2)) Then
                                                For i15 = 0 To vNumPozicIgrok15 - 1
                                                    vKey2 = vPozicIgrok15(i15, 0)
                                                    Select Case vKey2
                                                        Case A1, A2, A3, A4
                                                            If vKey2 <> vKey4Z And vKey2 <> vKey3Z And Not f2.fAdvantage_loss(vPozicIgrok15(i15, 6)) And Not f2.fAdvantage_loss(vPozicIgrok15(i15, 7)) Then
                                                                ' The 21B row: any other table-13 row whose own
                                                                ' columns 8 and 9 keep the advantage.
                                                                For j13 = 0 To vNumPozicIgrok13 - 1
                                                                    If j13 <> i13 And Not f2.fAdvantage_loss(vPozicIgrok13(j13, 8)) And Not f2.fAdvantage_loss(vPozicIgrok13(j13, 9)) Then
                                                                        B(0) = vPozicIgrok13(j13, 0) : B(1) = vPozicIgrok13(j13, 3) : B(2) = vPozicIgrok13(j13, 4) : B(3) = vPozicIgrok13(j13, 5)
                                                                        ' A row holding one of the three keys lies on the
                                                                        ' line of the 11B row and is not a 21B row; -2 keeps
                                                                        ' both link cells from being found. 2_21B: column 1
                                                                        ' of the 2 row is tried before column 2. 21B_3Z: then
                                                                        ' column 1 of the 3Z row before column 2, on a cell
                                                                        ' other than vCell2.
                                                                        vCell2 = -1 : vCell3Z = -1
                                                                        For k = 0 To 3
                                                                            If B(k) = vKey4Z Or B(k) = vKey3Z Or B(k) = vKey2 Then vCell2 = -2
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell2 = -1 And B(k) = vPozicIgrok15(i15, 1) Then vCell2 = B(k)
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell2 = -1 And B(k) = vPozicIgrok15(i15, 2) Then vCell2 = B(k)
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell3Z = -1 And B(k) <> vCell2 And B(k) = vPozicIgrok27(i27, 1) Then vCell3Z = B(k)
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell3Z = -1 And B(k) <> vCell2 And B(k) = vPozicIgrok27(i27, 2) Then vCell3Z = B(k)
                                                                        Next k
                                                                        If vCell2 >= 0 And vCell3Z >= 0 Then
                                                                            ' S1 and S2 are the two cells of the 21B row that
                                                                            ' are neither link cell, in column order. Only the
                                                                            ' first 21B row that closes the chain is used, so
                                                                            ' repeated table-13 rows do not record it again.
                                                                            S1 = -1 : S2 = -1
                                                                            For k = 0 To 3
                                                                                If B(k) <> vCell2 And B(k) <> vCell3Z Then
                                                                                    If S1 = -1 Then S1 = B(k) Else S2 = B(k)
                                                                                End If
                                                                            Next k
                                                                            If f2.fCourseIsResolved_2(S1, 2) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(S1)) Or Igrok = "0") And Not f2.fAdvantage_loss(S2) Then
                                                                                fMass3_Mass26(S1, -1, 10, 2, vKey4Z, vKey3Z, -1, -1)
                                                                            End If
                                                                            If f2.fCourseIsResolved_2(S2, 2) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(S2)) Or Igrok = "0") And Not f2.fAdvantage_loss(S1) Then
                                                                                fMass3_Mass26(S2, -1, 10, 2, vKey4Z, vKey3Z, -1, -1)
                                                                            End If
                                                                            Exit For
                                                                        End If
                                                                    End If
                                                                Next j13
                                                            End If
                                                    End Select
                                                Next i15
                                            End If
                                    End Select
                                Next i27
                            End If
                    End Select
                Next i20
            End If
        Next i13

        ' Opponent pass: the same chain over the opponent tables.
        For i13 = 0 To vNumPozicProtivnik13 - 1
            A1 = vPozicProtivnik13(i13, 0) : A2 = vPozicProtivnik13(i13, 3) : A3 = vPozicProtivnik13(i13, 4) : A4 = vPozicProtivnik13(i13, 5)
            If Not f2.fAdvantage_prize_4Z(vPozicProtivnik13(i13, 8)) And Not f2.fAdvantage_prize_4Z(vPozicProtivnik13(i13, 9)) Then
                For i20 = 0 To vNumPozicProtivnik20 - 1
                    vKey4Z = vPozicProtivnik20(i20, 0)
                    Select Case vKey4Z
                        Case A1, A2, A3, A4
                            If Not f2.fAdvantage_prize_4Z(vPozicProtivnik20(i20, 1)) Then
                                For i27 = 0 To vNumPozicProtivnik27 - 1
                                    vKey3Z = vPozicProtivnik27(i27, 0)
                                    Select Case vKey3Z
                                        Case A1, A2, A3, A4
                                            If vKey3Z <> vKey4Z And Not f2.fAdvantage_prize_4Z(vPozicProtivnik27(i27, 1)) And Not f2.fAdvantage_prize_4Z(vPozicProtivnik27(i27, 2)) Then
                                                For i15 = 0 To vNumPozicProtivnik15 - 1
                                                    vKey2 = vPozicProtivnik15(i15, 0)
                                                    Select Case vKey2
                                                        Case A1, A2, A3, A4
                                                            If vKey2 <> vKey4Z And vKey2 <> vKey3Z And Not f2.fAdvantage_prize_4Z(vPozicProtivnik15(i15, 6)) And Not f2.fAdvantage_prize_4Z(vPozicProtivnik15(i15, 7)) Then
                                                                For j13 = 0 To vNumPozicProtivnik13 - 1
                                                                    If j13 <> i13 And Not f2.fAdvantage_prize_4Z(vPozicProtivnik13(j13, 8)) And Not f2.fAdvantage_prize_4Z(vPozicProtivnik13(j13, 9)) Then
                                                                        B(0) = vPozicProtivnik13(j13, 0) : B(1) = vPozicProtivnik13(j13, 3) : B(2) = vPozicProtivnik13(j13, 4) : B(3) = vPozicProtivnik13(j13, 5)
                                                                        vCell2 = -1 : vCell3Z = -1
                                                                        For k = 0 To 3
                                                                            If B(k) = vKey4Z Or B(k) = vKey3Z Or B(k) = vKey2 Then vCell2 = -2
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell2 = -1 And B(k) = vPozicProtivnik15(i15, 1) Then vCell2 = B(k)
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell2 = -1 And B(k) = vPozicProtivnik15(i15, 2) Then vCell2 = B(k)
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell3Z = -1 And B(k) <> vCell2 And B(k) = vPozicProtivnik27(i27, 1) Then vCell3Z = B(k)
                                                                        Next k
                                                                        For k = 0 To 3
                                                                            If vCell3Z = -1 And B(k) <> vCell2 And B(k) = vPozicProtivnik27(i27, 2) Then vCell3Z = B(k)
                                                                        Next k
                                                                        If vCell2 >= 0 And vCell3Z >= 0 Then
                                                                            S1 = -1 : S2 = -1
                                                                            For k = 0 To 3
                                                                                If B(k) <> vCell2 And B(k) <> vCell3Z Then
                                                                                    If S1 = -1 Then S1 = B(k) Else S2 = B(k)
                                                                                End If
                                                                            Next k
                                                                            If f2.fCourseIsResolved_2(S1, 1) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(S1)) Or Igrok = "0") And Not f2.fAdvantage_prize_4Z(S2) Then
                                                                                fMass3_Mass26(S1, -1, 10, 1, vKey4Z, vKey3Z, -1, -1)
                                                                            End If
                                                                            If f2.fCourseIsResolved_2(S2, 1) And ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(S2)) Or Igrok = "0") And Not f2.fAdvantage_prize_4Z(S1) Then
                                                                                fMass3_Mass26(S2, -1, 10, 1, vKey4Z, vKey3Z, -1, -1)
                                                                            End If
                                                                            Exit For
                                                                        End If
                                                                    End If
                                                                Next j13
                                                            End If
                                                    End Select
                                                Next i15
                                            End If
                                    End Select
                                Next i27
                            End If
                    End Select
                Next i20
            End If
        Next i13

    End Sub

    ''' <summary>
    ''' Runs for a side playing "0" against "+", like fFClosedCageOfDagger_3ZZero. Each table-48
    ''' cell of the "+" side (6Z dagger: the gap of five stones in a row of six, where "+" may not
    ''' play) is looked up as the key of the "0" side's table-20 rows (4Z dagger), as
    ''' f2F6ZDagger_3Dagger_or_3ZDagger does with tables 24 and 27. The other cell of such a row
    ''' (column 1) is recorded as type 9 with the dagger cell as the second argument, when the
    ''' dagger cell does not lose the advantage. The player pass records with 2, the opponent pass
    ''' with 1 and tests fAdvantage_prize_4Z instead.
    ''' </summary>
    Private Sub fF6ZDagger_4ZDagger()
        Dim pp10, pp2 As Integer
        Dim i10, i1 As Integer

        If Igrok = "0" Then
            For i10 = 0 To vNumPozicProtivnik48 - 1
                pp10 = vPozicProtivnik48(i10, 0)
                For i1 = 0 To vNumPozicIgrok20 - 1
                    If vPozicIgrok20(i1, 0) = pp10 Then
                        pp2 = vPozicIgrok20(i1, 1)
                        If Not f2.fAdvantage_loss(pp10) Then fMass3_Mass26(pp2, pp10, 9, 2, -1, -1, -1, -1)
                    End If
                Next i1
            Next i10
        End If

        If Protivnik = "0" Then
            For i10 = 0 To vNumPozicIgrok48 - 1
                pp10 = vPozicIgrok48(i10, 0)
                For i1 = 0 To vNumPozicProtivnik20 - 1
                    If vPozicProtivnik20(i1, 0) = pp10 Then
                        pp2 = vPozicProtivnik20(i1, 1)
                        If Not f2.fAdvantage_prize_4Z(pp10) Then fMass3_Mass26(pp2, pp10, 9, 1, -1, -1, -1, -1)
                    End If
                Next i1
            Next i10
        End If

    End Sub

End Class
