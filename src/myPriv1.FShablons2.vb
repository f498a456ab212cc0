' Builds eight offset templates from text-picture resources, then searches vpole2 for places where
' a template fits around pairs of board indices stored in vPozicIgrok24 and vPozicProtivnik24.
' Each template is parsed once into pole20, where every entry is a linear board offset relative to
' the pair's lower index, so adding that index gives a board cell. When a template fits, its "C"
' cell is passed to fMass3_Mass26 only if the side's cells hold none of the other side's marks and
' four marked cells pass checks on f2. The Igrok pass and the Protivnik pass mirror each other
' with the roles swapped.
Imports System.IO
Imports System.Threading.Thread
Partial Public Class myPriv1

#Region "+++++++++++++++++++++++++++++  фигуры bege ---++++++++++++++++++++++++++++++++++++"
    ''' <summary>
    ''' Needs vSizePole2, vpole2, Igrok and Protivnik set before the call, because every offset and
    ''' every cell read is computed from them.
    ''' </summary>
    Private Sub fFShablons2()
        ' pole20 has one row per template. Slots 0-11 hold up to twelve "$", "Z", "M" or "V"
        ' cells, and slots 13-17 hold the "O", "N", "Y", "X" and "C" cells. Slot 12 is never
        ' written, so it stays 0.
        Dim Xm, Ym, VSMi, VSMc, k, l, Xx, Yy As Integer, PTS As String, chS As Char, tempFileName As String, wr As StreamWriter, pole20(7, 17) As Integer, f1, flag2, f3, f4, razn As Integer
        Dim Index, i1, VP1, k1, VipP1, k2, VipPr1, k3, VipOs1, k4, VipVert1, sh, sh2, xPozic, yPozic As Integer, sstr As String, reader As StreamReader
        Dim PTS6, PTS7 As Integer, polRez2 As Integer

        ' Each resource is copied to a temp file so it can be read back line by line with a
        ' StreamReader, and the file is deleted once it has been parsed.
        For sh = 0 To 7
            tempFileName = Path.GetTempFileName
            wr = File.CreateText(tempFileName)
            If sh = 0 Then wr.WriteLine(My.Resources._2_S1)
            If sh = 1 Then wr.WriteLine(My.Resources._2_S2)
            If sh = 2 Then wr.WriteLine(My.Resources._2_S3)
            If sh = 3 Then wr.WriteLine(My.Resources._2_S4)
            If sh = 4 Then wr.WriteLine(My.Resources._2_S5)
            If sh = 5 Then wr.WriteLine(My.Resources._2_S6)
            If sh = 6 Then wr.WriteLine(My.Resources._2_S7)
            If sh = 7 Then wr.WriteLine(My.Resources._2_S8)
            wr.Close()
            ' VSMi and VSMc are subtracted from the column and line of every character, so the
            ' character at column VSMi of line VSMc maps to offset 0. Shapes 0-3 serve horizontal
            ' pairs and shapes 4-7 vertical ones.
            If sh = 0 Then
                VSMi = 3 : VSMc = 2
            End If
            If sh = 1 Then
                VSMi = 3 : VSMc = 2
            End If
            If sh = 2 Then
                VSMi = 3 : VSMc = 3
            End If
            If sh = 3 Then
                VSMi = 3 : VSMc = 3
            End If

            If sh = 4 Then
                VSMi = 2 : VSMc = 3
            End If
            If sh = 5 Then
                VSMi = 2 : VSMc = 3
            End If
            If sh = 6 Then
                VSMi = 3 : VSMc = 3
            End If
            If sh = 7 Then
                VSMi = 3 : VSMc = 3
            End If

            l = 0
            k = 0
            reader = File.OpenText(tempFileName)
            PTS = reader.ReadLine
            ' VB treats Nothing as equal to an empty string, so a blank line in the resource ends
            ' parsing just as the end of the file does.
            While PTS <> Nothing
                For Xx = 0 To PTS.Length - 1
                    chS = PTS.Substring(Xx, 1)
                    ' Only the first twelve such characters are kept, and the k bound ignores any
                    ' further ones.
                    If chS = "$" Or chS = "Z" Or chS = "M" Or chS = "V" Then
                        If k >= 0 And k <= 11 Then
                            pole20(sh, k) = (l - VSMc) * vSizePole2 + (Xx - VSMi)
                            k += 1
                        End If
                    End If
                    ' If a marker occurs more than once, the last occurrence wins. A missing
                    ' marker leaves its slot at 0, which points at the lower index of the pair
                    ' itself.
                    If chS = "O" Then
                        pole20(sh, 13) = (l - VSMc) * vSizePole2 + (Xx - VSMi)
                    End If
                    If chS = "N" Then
                        pole20(sh, 14) = (l - VSMc) * vSizePole2 + (Xx - VSMi)
                    End If
                    If chS = "Y" Then
                        pole20(sh, 15) = (l - VSMc) * vSizePole2 + (Xx - VSMi)
                    End If
                    If chS = "X" Then
                        pole20(sh, 16) = (l - VSMc) * vSizePole2 + (Xx - VSMi)
                    End If
                    If chS = "C" Then
                        pole20(sh, 17) = (l - VSMc) * vSizePole2 + (Xx - VSMi)
                    End If
                Next
                l += 1
                PTS = reader.ReadLine
            End While
            reader.Close()
            File.Delete(tempFileName)
        Next

        If Igrok = "0" Then
            For i1 = 0 To vNumPozicIgrok24 - 1
                Xm = vPozicIgrok24(i1, 2)
                Ym = vPozicIgrok24(i1, 3)
                ' A difference equal to vSizePole2 means the indices are one row apart and selects
                ' shapes 4-7. A difference of 1 means neighbouring columns and selects shapes 0-3.
                ' Equal indices give 0 and match no shape, so the stale polRez2 left when Xm = Ym
                ' is never used.
                razn = Math.Abs(Xm - Ym)
                If Xm < Ym Then polRez2 = Xm
                If Xm > Ym Then polRez2 = Ym

                ' f.i and f.j for the lower index become Xx and Yy, and each shape applies only
                ' when they lie inside that shape's own margins.
                f.fRez_N(vSizePole2, polRez2)
                Xx = f.i : Yy = f.j
                For VP1 = 0 To 3
                    f1 = 0
                    If razn = vSizePole2 And VP1 = 0 AndAlso Xx >= 2 And Xx <= vSizePole2 - 4 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 4
                    If razn = vSizePole2 And VP1 = 1 AndAlso Xx >= 2 And Xx <= vSizePole2 - 4 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 5
                    If razn = vSizePole2 And VP1 = 2 AndAlso Xx >= 3 And Xx <= vSizePole2 - 3 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 6
                    If razn = vSizePole2 And VP1 = 3 AndAlso Xx >= 3 And Xx <= vSizePole2 - 3 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 7

                    If razn = 1 And VP1 = 0 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 2 And Yy <= vSizePole2 - 4 Then f1 = 1 : k1 = 0
                    If razn = 1 And VP1 = 1 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 2 And Yy <= vSizePole2 - 4 Then f1 = 1 : k1 = 1
                    If razn = 1 And VP1 = 2 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 3 And Yy <= vSizePole2 - 3 Then f1 = 1 : k1 = 2
                    If razn = 1 And VP1 = 3 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 3 And Yy <= vSizePole2 - 3 Then f1 = 1 : k1 = 3
                    If f1 = 1 Then
                        flag2 = 0 : VipP1 = -1 : VipPr1 = -1 : VipOs1 = -1 : VipVert1 = -1 : k2 = 0 : k3 = 0 : k4 = 0
                        ' Slots 0-11 and 13-16 must not hold a Protivnik mark, and slot 12 is
                        ' skipped. The "C" cell in slot 17 must equal neither side and becomes
                        ' VipVert1. Any failure sets flag2 and stops the scan.
                        For PTS6 = 0 To 17
                            PTS7 = pole20(k1, PTS6) + polRez2
                            f.fRez_N(vSizePole2, PTS7)
                            sstr = vpole2(f.j, f.i)
                            If PTS6 >= 0 And PTS6 <= 11 Or PTS6 >= 13 And PTS6 <= 16 Then If sstr = Protivnik Then flag2 = 1 : Exit For
                            If PTS6 = 17 Then
                                If sstr = Protivnik Or sstr = Igrok Then flag2 = 1 : Exit For
                                VipVert1 = PTS7
                            End If
                        Next

                        ' VipVert1 >= 0 holds only when the scan reached slot 17 without failing.
                        If flag2 = 0 And VipVert1 >= 0 Then
                            Index = pole20(k1, 16) + polRez2
                            VipP1 = pole20(k1, 15) + polRez2
                            VipPr1 = pole20(k1, 14) + polRez2
                            VipOs1 = pole20(k1, 13) + polRez2
                            ' And, unlike AndAlso, evaluates all four f2.fNotToLoseAdvantage calls
                            ' even after one returns False. The "X", "Y", "N" and "O" cells must
                            ' all pass before VipVert1 goes to fMass3_Mass26 with 2 as the fourth
                            ' argument.
                            If f2.fNotToLoseAdvantage(Index, -1, -1, 0) And f2.fNotToLoseAdvantage(VipP1, -1, -1, 0) And f2.fNotToLoseAdvantage(VipPr1, -1, -1, 0) And f2.fNotToLoseAdvantage(VipOs1, -1, -1, 0) Then fMass3_Mass26(VipVert1, -1, 7, 2, -1, -1, -1, -1)
                        End If
                    End If
                Next
            Next
        End If

        ' Mirrors the Igrok pass over vPozicProtivnik24: a cell is rejected when it holds an Igrok
        ' mark, and the call to fMass3_Mass26 passes 1 instead of 2.
        If Protivnik = "0" Then
            For i1 = 0 To vNumPozicProtivnik24 - 1
                Xm = vPozicProtivnik24(i1, 2)
                Ym = vPozicProtivnik24(i1, 3)
                razn = Math.Abs(Xm - Ym)
                If Xm < Ym Then polRez2 = Xm
                If Xm > Ym Then polRez2 = Ym

                f.fRez_N(vSizePole2, polRez2)
                Xx = f.i : Yy = f.j
                For VP1 = 0 To 3
                    f1 = 0
                    If razn = vSizePole2 And VP1 = 0 AndAlso Xx >= 2 And Xx <= vSizePole2 - 4 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 4
                    If razn = vSizePole2 And VP1 = 1 AndAlso Xx >= 2 And Xx <= vSizePole2 - 4 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 5
                    If razn = vSizePole2 And VP1 = 2 AndAlso Xx >= 3 And Xx <= vSizePole2 - 3 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 6
                    If razn = vSizePole2 And VP1 = 3 AndAlso Xx >= 3 And Xx <= vSizePole2 - 3 And Yy >= 3 And Yy <= vSizePole2 - 5 Then f1 = 1 : k1 = 7

                    If razn = 1 And VP1 = 0 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 2 And Yy <= vSizePole2 - 4 Then f1 = 1 : k1 = 0
                    If razn = 1 And VP1 = 1 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 2 And Yy <= vSizePole2 - 4 Then f1 = 1 : k1 = 1
                    If razn = 1 And VP1 = 2 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 3 And Yy <= vSizePole2 - 3 Then f1 = 1 : k1 = 2
                    If razn = 1 And VP1 = 3 AndAlso Xx >= 3 And Xx <= vSizePole2 - 5 And Yy >= 3 And Yy <= vSizePole2 - 3 Then f1 = 1 : k1 = 3
                    If f1 = 1 Then
                        flag2 = 0 : VipP1 = -1 : VipPr1 = -1 : VipOs1 = -1 : VipVert1 = -1 : k2 = 0 : k3 = 0 : k4 = 0
                        For PTS6 = 0 To 17
                            PTS7 = pole20(k1, PTS6) + polRez2
                            f.fRez_N(vSizePole2, PTS7)
                            sstr = vpole2(f.j, f.i)
                            If PTS6 >= 0 And PTS6 <= 11 Or PTS6 >= 13 And PTS6 <= 16 Then If sstr = Igrok Then flag2 = 1 : Exit For
                            If PTS6 = 17 Then
                                If sstr = Protivnik Or sstr = Igrok Then flag2 = 1 : Exit For
                                VipVert1 = PTS7
                            End If
                        Next
                        If flag2 = 0 And VipVert1 >= 0 Then
                            Index = pole20(k1, 16) + polRez2
                            VipP1 = pole20(k1, 15) + polRez2
                            VipPr1 = pole20(k1, 14) + polRez2
                            VipOs1 = pole20(k1, 13) + polRez2
                            ' Not applies to each call separately, so all four f2.fAdvantage_prize
                            ' results must be False, and And still evaluates every one of them.
                            If Not f2.fAdvantage_prize(Index, -1, -1, 0) And Not f2.fAdvantage_prize(VipP1, -1, -1, 0) And Not f2.fAdvantage_prize(VipPr1, -1, -1, 0) And Not f2.fAdvantage_prize(VipOs1, -1, -1, 0) Then fMass3_Mass26(VipVert1, -1, 7, 1, -1, -1, -1, -1)
                        End If
                    End If
                Next
            Next
        End If
    End Sub
#End Region

End Class
