' Finds a local stone pattern around three-in-a-line positions and, for the player side, can pick
' a reply move. First, eight pattern resources are parsed into vCell as offsets relative to an
' anchor cell. Then each triple in vPozicIgrok20 or vPozicProtivnik20 is matched against the four
' patterns that fit its direction, reading the shared board vpole2 with Igrok and Protivnik as the
' two stone marks. A match for the player side that passes f2.fNotToLoseAdvantage sets vPozicIgrok
' and vFlag3 and returns at once. The opponent-side branch runs the same matching with the roles
' of Igrok and Protivnik swapped.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class myPriv1

#Region "2. АНАЛИЗ НА ЗАПРЕТ. Разрезание. Предприятие."
    ''' <summary>
    ''' The n=2 branch runs only when Igrok is "0", and the n=1 branch only when Protivnik is "0".
    ''' The first accepted match ends the call through Exit Sub, so earlier triples and patterns
    ''' take priority over later ones.
    ''' </summary>
    Private Sub fCombo33(ByVal n As Integer)
        'n=1-Protivnik
        'n=2-Igrok

        Dim a As String
        Dim b As Char

        Dim znach_1 As Integer
        Dim znach_2 As Integer

        Dim fileName As String
        Dim MyStreamReader As System.IO.StreamReader
        Dim MyStreamWriter As System.IO.StreamWriter
        Dim i, j, ii, jj As Integer
        ' Row p holds pattern p. Slots 0 to 9 keep up to ten '$' cells, and slots 10 to 17 keep
        ' the cells marked O, N, Y, X, C, Z, M and V in that order. A slot whose letter is missing
        ' from the pattern keeps its default 0, which is the anchor cell itself.
        Dim vCell(7, 17) As Integer
        Dim kol As Integer
        Dim kol_r As Integer
        Dim kol_c As Integer
        Dim poz As Integer
        Dim raz As Integer

        Dim vs As Integer
        Dim tmpstr As String
        Dim len As Integer
        ' Column and row of the pattern's anchor inside its text grid. Subtracting them makes
        ' every stored offset relative to that anchor rather than to the top-left corner.
        Dim vProdv_b As Integer
        Dim vProdv_c As Integer
        ' Pattern row in vCell selected for the triple being tested. Values 0 to 3 serve triples
        ' whose first two positions differ by 1, and 4 to 7 serve those that differ by vSizePole2.
        Dim vProdv_p As Integer
        Dim p, k, m As Integer
        Dim vCell_b, vCell_c, vCell_q, vCell_r As Integer
        Dim mc, mb As Integer

        ' vCell is rebuilt from the resources on every call before any matching, so the patterns
        ' must be parsed before the lookups below.
        For p = 0 To 7
            ' Each resource string goes through a temporary file so that it can be read back line
            ' by line. The file is deleted once its pattern has been parsed.
            fileName = System.IO.Path.GetTempFileName()
            MyStreamWriter = System.IO.File.CreateText(fileName)

            If (p = 0) Then
                MyStreamWriter.WriteLine(My.Resources._2_S1)
            End If
            If (p = 1) Then
                MyStreamWriter.WriteLine(My.Resources._2_S2)
            End If

            If (p = 2) Then
                MyStreamWriter.WriteLine(My.Resources._2_S3)
            End If
            If (p = 3) Then
                MyStreamWriter.WriteLine(My.Resources._2_S4)
            End If

            If (p = 4) Then
                MyStreamWriter.WriteLine(My.Resources._2_S5)
            End If
            If (p = 5) Then
                MyStreamWriter.WriteLine(My.Resources._2_S6)
            End If

            If (p = 6) Then
                MyStreamWriter.WriteLine(My.Resources._2_S7)
            End If
            If (p = 7) Then
                MyStreamWriter.WriteLine(My.Resources._2_S8)
            End If

            ' The writer must be closed before OpenText reads the same file, or the text may not
            ' be flushed yet.
            MyStreamWriter.Close()

            ' Anchor per pattern: patterns 0 and 1 use column 3 and row 2; patterns 2, 3, 6 and 7
            ' use column 3 and row 3; patterns 4 and 5 use column 2 and row 3.
            If (p = 0) Then
                vProdv_b = 3
                vProdv_c = 2
            End If
            If (p = 1) Then
                vProdv_b = 3
                vProdv_c = 2
            End If

            If (p = 2) Then
                vProdv_b = 3
                vProdv_c = 3
            End If
            If (p = 3) Then
                vProdv_b = 3
                vProdv_c = 3
            End If

            If (p = 4) Then
                vProdv_b = 2
                vProdv_c = 3
            End If
            If (p = 5) Then
                vProdv_b = 2
                vProdv_c = 3
            End If

            If (p = 6) Then
                vProdv_b = 3
                vProdv_c = 3
            End If
            If (p = 7) Then
                vProdv_b = 3
                vProdv_c = 3
            End If

            ' i counts '$' cells and j counts text rows. Both restart for each pattern.
            i = 0
            j = 0
            MyStreamReader = System.IO.File.OpenText(fileName)
            tmpstr = MyStreamReader.ReadLine

            ' VB compares a Nothing string as equal to an empty string, so a blank line inside a
            ' resource ends parsing just as the end of the file does.
            Do While (tmpstr <> Nothing)

                len = tmpstr.Length()

                ' jj is the text column. Every recognised character becomes the offset (row -
                ' anchor row) * vSizePole2 + (column - anchor column).
                For jj = 0 To len - 1

                    b = tmpstr.Substring(jj, 1)

                    If (b = "$") Then
                        ' Only the first ten '$' cells are stored; any further ones are ignored.
                        If (i >= 0 And i <= 9) Then
                            ' Example for pattern 0 (anchor column 3, row 2): a '$' at row 4,
                            ' column 5 gives (4-2)*vSizePole2 + (5-3). With a vSizePole2 of 15
                            ' that is 32.
                            vCell(p, i) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                            i = i + 1
                        End If
                    End If

                    ' Each letter occupies one slot. If a letter appears more than once, the last
                    ' occurrence read overwrites the earlier ones.
                    If (b = "O") Then
                        vCell(p, 10) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If
                    If (b = "N") Then
                        vCell(p, 11) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If

                    If (b = "Y") Then
                        vCell(p, 12) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If
                    If (b = "X") Then
                        vCell(p, 13) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If

                    If (b = "C") Then
                        vCell(p, 14) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If
                    If (b = "Z") Then
                        vCell(p, 15) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If

                    If (b = "M") Then
                        vCell(p, 16) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If
                    If (b = "V") Then
                        vCell(p, 17) = (j - vProdv_c) * vSizePole2 + (jj - vProdv_b)
                    End If

                Next

                ' Advances to the next text row, so each row adds vSizePole2 to the offsets found
                ' on it.
                j = j + 1
                tmpstr = MyStreamReader.ReadLine
            Loop
            MyStreamReader.Close()
            System.IO.File.Delete(fileName)
        Next


        ' Player-side search: slots 14 and 16 must hold the player's own stone, and the move
        ' candidates come from empty cells in slots 15 and 17.
        If (n = 2) Then
            If (Igrok = "0") Then
                ' Columns 3, 4 and 5 of each vPozicIgrok20 entry are three board positions of one
                ' line.
                For k = 0 To vNumPozicIgrok20 - 1

                    ii = vPozicIgrok20(k, 3)
                    kol_r = vPozicIgrok20(k, 4)
                    kol_c = vPozicIgrok20(k, 5)

                    ' A difference of vSizePole2 means the first two positions lie one row apart
                    ' under the row*vSizePole2+column numbering. A difference of 1 means they are
                    ' neighbours in the same row. Any other value leaves m at 0, so no pattern is
                    ' tried.
                    raz = Math.Abs(ii - kol_r)

                    ' Each of these three orderings assigns the smallest of the three positions to
                    ' poz, and patterns are laid down from that cell. For example, positions 52,
                    ' 51 and 50 match the second test and give poz = 50. Any other ordering keeps
                    ' the poz from before.
                    If (ii < kol_r And kol_r < kol_c) Then
                        poz = ii
                    End If
                    If (ii > kol_r And kol_r > kol_c) Then
                        poz = kol_c
                    End If
                    If (ii > kol_c And kol_c > kol_r) Then
                        poz = kol_r
                    End If

                    ' The values left in f.i and f.j after this call are taken as ii and jj for
                    ' the bounds tests on the anchor.
                    f.fRez_N(vSizePole2, poz)

                    ii = f.i
                    jj = f.j

                    ' Tries four pattern variants per triple; the raz case decides which four rows
                    ' of vCell are used.
                    For p = 0 To 3

                        m = 0

                        If (raz = vSizePole2) Then
                            If (p = 0) Then
                                ' These limits keep every pattern cell on the board around the
                                ' anchor. For example, with a vSizePole2 of 15, patterns 4 and 5
                                ' need ii between 2 and 11 and jj between 3 and 10.
                                If (ii >= 2 And ii <= vSizePole2 - 4 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 4
                                End If
                            End If

                            If (p = 1) Then
                                If (ii >= 2 And ii <= vSizePole2 - 4 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 5
                                End If
                            End If

                            If (p = 2) Then
                                If (ii >= 3 And ii <= vSizePole2 - 3 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 6
                                End If
                            End If

                            If (p = 3) Then
                                If (ii >= 3 And ii <= vSizePole2 - 3 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 7
                                End If
                            End If

                        End If

                        ' Same-row triples use patterns 0 to 3. Patterns 0 and 1 require jj from 2
                        ' to vSizePole2-4, while patterns 2 and 3 require jj from 3 to
                        ' vSizePole2-3.
                        If (raz = 1) Then
                            If (p = 0) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 2 And jj <= vSizePole2 - 4) Then
                                    m = 1
                                    vProdv_p = 0
                                End If
                            End If

                            If (p = 1) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 2 And jj <= vSizePole2 - 4) Then
                                    m = 1
                                    vProdv_p = 1
                                End If
                            End If

                            If (p = 2) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 3 And jj <= vSizePole2 - 3) Then
                                    m = 1
                                    vProdv_p = 2
                                End If
                            End If

                            If (p = 3) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 3 And jj <= vSizePole2 - 3) Then
                                    m = 1
                                    vProdv_p = 3
                                End If
                            End If

                        End If

                        If (m = 1) Then

                            ' Every marker restarts at -1, meaning no usable cell, so values from
                            ' an earlier pattern cannot leak into this test.
                            kol = 0
                            znach_1 = -1
                            znach_2 = -1
                            vCell_b = -1
                            vCell_c = -1
                            vCell_q = -1
                            vCell_r = -1

                            ' j is reused as the slot index. Slots are read in order 0 to 17, so
                            ' slot 14 is checked before slot 15 is recorded, and slot 16 before
                            ' slot 17.
                            For j = 0 To 17

                                ' Offsets are added to poz, so the anchor of the pattern sits on
                                ' the smallest position of the triple.
                                vs = vCell(vProdv_p, j) + poz

                                f.fRez_N(vSizePole2, vs)

                                ' vpole2 is indexed by f.j first and f.i second, using the values
                                ' fRez_N leaves for vs.
                                a = vpole2(f.j, f.i)

                                ' Slots 10 to 13 record their board position unless the cell holds
                                ' an opponent stone, in which case they stay at -1.
                                If (j = 10) Then
                                    If (a = Protivnik) Then
                                        vCell_q = -1
                                    Else
                                        vCell_q = vs
                                    End If
                                End If

                                If (j = 11) Then
                                    If (a = Protivnik) Then
                                        vCell_r = -1
                                    Else
                                        vCell_r = vs
                                    End If
                                End If

                                If (j = 12) Then
                                    If (a = Protivnik) Then
                                        vCell_c = -1
                                    Else
                                        vCell_c = vs
                                    End If
                                End If

                                If (j = 13) Then
                                    If (a = Protivnik) Then
                                        vCell_b = -1
                                    Else
                                        vCell_b = vs
                                    End If
                                End If

                                ' A missing own stone in slot 14 or 16 rejects the whole pattern
                                ' at once.
                                If (j = 14 Or j = 16) Then ' MC
                                    If (a <> Igrok) Then
                                        kol = 1
                                        Exit For
                                    End If
                                End If

                                ' Slot 15 becomes the first candidate move only when its cell
                                ' holds neither player's stone.
                                If (j = 15) Then ' MY
                                    If (a = Igrok Or a = Protivnik) Then
                                        znach_1 = -1
                                    Else
                                        znach_1 = vs
                                    End If
                                End If

                                ' An occupied slot 17 rejects the pattern, even if slot 15 already
                                ' offered a candidate. Otherwise slot 17 becomes the second
                                ' candidate.
                                If (j = 17) Then
                                    If (a = Igrok Or a = Protivnik) Then
                                        kol = 1
                                        Exit For
                                    Else
                                        znach_2 = vs
                                    End If
                                End If

                            Next


                            If (kol = 0) Then
                                ' A pattern qualifies only if it was not rejected, at least one
                                ' candidate is free, and slots 12, 10 and 11 are free of opponent
                                ' stones.
                                If ((znach_1 >= 0 Or znach_2 >= 0) And vCell_c >= 0 And vCell_q >= 0 And vCell_r >= 0) Then

                                    ' The first candidate is validated through the cells of slots
                                    ' 13 and 12. Both calls must return True before it is
                                    ' accepted.
                                    If (znach_1 >= 0) Then

                                        ' MC
                                        mc = vCell(vProdv_p, 13) + poz
                                        ' MB
                                        mb = vCell(vProdv_p, 12) + poz


                                        If (f2.fNotToLoseAdvantage(mc, -1, -1, 0) = True And f2.fNotToLoseAdvantage(mb, -1, -1, 0) = True) Then
                                            ' Result is handed back through the shared fields:
                                            ' vPozicIgrok holds the chosen position, and vFlag3 =
                                            ' 1 marks that a move was found.
                                            vPozicIgrok = znach_1
                                            vFlag3 = 1
                                            Exit Sub
                                        End If
                                    End If


                                    ' Reached only if the first candidate was absent or failed.
                                    ' The second candidate is validated through the cells of slots
                                    ' 11 and 10.
                                    If (znach_2 >= 0) Then

                                        ' MC
                                        mc = vCell(vProdv_p, 11) + poz
                                        ' MB
                                        mb = vCell(vProdv_p, 10) + poz

                                        If (f2.fNotToLoseAdvantage(mc, -1, -1, 0) = True And f2.fNotToLoseAdvantage(mb, -1, -1, 0) = True) Then
                                            vPozicIgrok = znach_2
                                            vFlag3 = 1

                                            Exit Sub
                                        End If
                                    End If

                                End If
                            End If
                        End If

                    Next

                Next
            End If
        End If


        ' Opponent-side search: the same triple, bounds and pattern logic applied to
        ' vPozicProtivnik20, with Igrok and Protivnik swapped in the cell tests.
        If (n = 1) Then


            If (Protivnik = "0") Then

                ' Columns 3, 4 and 5 of each vPozicProtivnik20 entry give the three positions, and
                ' poz is again the smallest of them for the three orderings tested.
                For k = 0 To vNumPozicProtivnik20 - 1

                    ii = vPozicProtivnik20(k, 3)
                    kol_r = vPozicProtivnik20(k, 4)
                    kol_c = vPozicProtivnik20(k, 5)

                    ' Selects same-row patterns 0 to 3 for a difference of 1, or one-row-apart
                    ' patterns 4 to 7 for a difference of vSizePole2.
                    raz = Math.Abs(ii - kol_r)

                    If (ii < kol_r And kol_r < kol_c) Then
                        poz = ii
                    End If
                    If (ii > kol_r And kol_r > kol_c) Then
                        poz = kol_c
                    End If
                    If (ii > kol_c And kol_c > kol_r) Then
                        poz = kol_r
                    End If

                    f.fRez_N(vSizePole2, poz)

                    ii = f.i
                    jj = f.j

                    ' Bounds per variant match the player branch exactly, so both sides accept the
                    ' same anchor positions.
                    For p = 0 To 3

                        m = 0

                        If (raz = vSizePole2) Then
                            If (p = 0) Then
                                If (ii >= 2 And ii <= vSizePole2 - 4 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 4
                                End If
                            End If

                            If (p = 1) Then
                                If (ii >= 2 And ii <= vSizePole2 - 4 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 5
                                End If
                            End If

                            If (p = 2) Then
                                If (ii >= 3 And ii <= vSizePole2 - 3 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 6
                                End If
                            End If

                            If (p = 3) Then
                                If (ii >= 3 And ii <= vSizePole2 - 3 And jj >= 3 And jj <= vSizePole2 - 5) Then
                                    m = 1
                                    vProdv_p = 7
                                End If
                            End If

                        End If

                        If (raz = 1) Then
                            If (p = 0) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 2 And jj <= vSizePole2 - 4) Then
                                    m = 1
                                    vProdv_p = 0
                                End If
                            End If

                            If (p = 1) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 2 And jj <= vSizePole2 - 4) Then
                                    m = 1
                                    vProdv_p = 1
                                End If
                            End If

                            If (p = 2) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 3 And jj <= vSizePole2 - 3) Then
                                    m = 1
                                    vProdv_p = 2
                                End If
                            End If

                            If (p = 3) Then
                                If (ii >= 3 And ii <= vSizePole2 - 5 And jj >= 3 And jj <= vSizePole2 - 3) Then
                                    m = 1
                                    vProdv_p = 3
                                End If
                            End If

                        End If

                        ' Marker reset and slot scan mirror the player branch. Only the stone
                        ' tested in each slot is swapped.
                        If (m = 1) Then

                            kol = 0
                            znach_1 = -1
                            znach_2 = -1
                            vCell_b = -1
                            vCell_c = -1
                            vCell_q = -1
                            vCell_r = -1

                            For j = 0 To 17

                                vs = vCell(vProdv_p, j) + poz

                                f.fRez_N(vSizePole2, vs)

                                a = vpole2(f.j, f.i)

                                ' Here the player's stone blocks slots 10 to 13, instead of the
                                ' opponent's.
                                If (j = 10) Then
                                    If (a = Igrok) Then
                                        vCell_q = -1
                                    Else
                                        vCell_q = vs
                                    End If
                                End If

                                If (j = 11) Then
                                    If (a = Igrok) Then
                                        vCell_r = -1
                                    Else
                                        vCell_r = vs
                                    End If
                                End If

                                If (j = 12) Then
                                    If (a = Igrok) Then
                                        vCell_c = -1
                                    Else
                                        vCell_c = vs
                                    End If
                                End If

                                If (j = 13) Then
                                    If (a = Igrok) Then
                                        vCell_b = -1
                                    Else
                                        vCell_b = vs
                                    End If
                                End If

                                ' Slots 14 and 16 must hold the opponent's stone for the pattern
                                ' to stand.
                                If (j = 14 Or j = 16) Then ' MC
                                    If (a <> Protivnik) Then
                                        kol = 1
                                        Exit For
                                    End If
                                End If

                                ' Candidate cells still have to be empty of both players' stones,
                                ' as in the player branch.
                                If (j = 15) Then ' MY
                                    If (a = Igrok Or a = Protivnik) Then
                                        znach_1 = -1
                                    Else
                                        znach_1 = vs
                                    End If
                                End If

                                If (j = 17) Then
                                    If (a = Igrok Or a = Protivnik) Then
                                        kol = 1
                                        Exit For
                                    Else
                                        znach_2 = vs
                                    End If
                                End If

                            Next


                            ' Applies the same acceptance rule as the player branch before the
                            ' candidate cells are passed to f2.fAdvantage_prize.
                            If (kol = 0) Then
                                If ((znach_1 >= 0 Or znach_2 >= 0) And vCell_c >= 0 And vCell_q >= 0 And vCell_r >= 0) Then

                                    If (znach_1 >= 0) Then

                                        ' MC
                                        mc = vCell(vProdv_p, 13) + poz
                                        ' MB
                                        mb = vCell(vProdv_p, 12) + poz

                                        If (f2.fAdvantage_prize(mc, -1, -1, 0) = False And f2.fAdvantage_prize(mb, -1, -1, 0) = False) Then
                                        End If
                                    End If


                                    If (znach_2 >= 0) Then

                                        ' MC
                                        mc = vCell(vProdv_p, 11) + poz
                                        ' MB
                                        mb = vCell(vProdv_p, 10) + poz


                                        If (f2.fAdvantage_prize(mc, -1, -1, 0) = False And f2.fAdvantage_prize(mb, -1, -1, 0) = False) Then
                                        End If
                                    End If

                                End If
                            End If
                        End If

                    Next

                Next

            End If

        End If


    End Sub
#End Region

End Class
