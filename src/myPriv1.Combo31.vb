' Builds a table of eight cell-offset patterns from text resources, then scans listed two-cell
' pairs on the board vpole2 for a pattern that matches around them, in order to choose a cell. The
' first loop parses each resource into q24, one row per pattern, with offsets relative to an
' anchor cell. The second part is picked by n: it walks vPozicIgrok24 when n = 2 and Igrok is "0",
' or vPozicProtivnik24 when n = 1 and Protivnik is "0". For each pair it takes the smaller index
' as anchor, picks patterns 0-3 for a pair one apart or 4-7 for a pair vSizePole2 apart, tests the
' anchor against bounds, reads the pattern cells through f.fRez_N and finally asks f2 to judge the
' two cells beside the candidate. On the first accepted match it stores the candidate in
' vPozicIgrok, sets vFlag3 to 1 and returns; otherwise both fields are left untouched.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    '=========================================================================================
    Private Sub fCombo31(ByVal n As Integer)
        '============================================================================================
        Dim I As Integer
        '============================================================================================
        Dim aa As Integer
        Dim vData As String
        Dim vByte As Char
        Dim file_Name As String
        Dim reader As System.IO.StreamReader
        Dim writer As System.IO.StreamWriter
        Dim Kol, K, L As Integer
        Dim i_end, j_end As Integer
        ' q24(pattern, slot): slots 0-9 hold the offsets of up to ten '$' cells in reading order,
        ' and slots 10-17 hold the offsets of the letters V, O, N, Y, X, C, Z, M. Any slot the
        ' resource does not fill stays 0, which points at the anchor cell itself. Being local, the
        ' table is rebuilt on every call.
        Dim q24(7, 17) As Integer
        Dim y, j, c, r, r12, rr, a1, a2, a3, a4, a5, a6, a7, a8, a9 As Integer
        Dim a, ai As String
        Dim p, p1 As Integer
        Dim jj As Integer = 0
        ' da is the anchor column and da1 the anchor row inside each resource text, set per
        ' pattern below.
        Dim da, da1, da2, da3, da4 As Integer
        '============================================================
        Dim b1, b2 As Boolean
        '================================================
        Dim v_end As Integer
        '================================================================================================
        '================================================================================================
        '================================================================================================

        For jj = 0 To 7
            ' Each resource string is round-tripped through a temporary file so it can be read
            ' back line by line with a StreamReader; the file is deleted once it has been parsed.
            file_Name = System.IO.Path.GetTempFileName
            writer = System.IO.File.CreateText(file_Name)
            '========================================================================
            If jj = 0 Then
                ' Only one of the eight WriteLine branches runs per pass, so pass jj writes
                ' resource _2_S(jj+1).
                writer.WriteLine(My.Resources._2_S1)

            End If
            If jj = 1 Then
                writer.WriteLine(My.Resources._2_S2)

            End If
            If jj = 2 Then
                writer.WriteLine(My.Resources._2_S3)

            End If
            If jj = 3 Then
                writer.WriteLine(My.Resources._2_S4)

            End If
            If jj = 4 Then
                writer.WriteLine(My.Resources._2_S5)

            End If
            If jj = 5 Then
                writer.WriteLine(My.Resources._2_S6)

            End If
            If jj = 6 Then
                writer.WriteLine(My.Resources._2_S7)

            End If
            If jj = 7 Then
                writer.WriteLine(My.Resources._2_S8)

            End If

            '=========================================================================
            writer.Close()
            ' Anchor per pattern: patterns 0 and 1 use column 3, row 2; patterns 4 and 5 use
            ' column 2, row 3; the rest use column 3, row 3. These values must agree with where
            ' the anchor sits in each resource text, or every offset in that row of q24 shifts.
            If jj = 0 Then
                da = 3 : da1 = 2
            End If
            If jj = 1 Then
                da = 3 : da1 = 2
            End If
            If jj = 2 Then
                da = 3 : da1 = 3
            End If
            If jj = 3 Then
                da = 3 : da1 = 3
            End If
            If jj = 4 Then
                da = 2 : da1 = 3
            End If
            If jj = 5 Then
                da = 2 : da1 = 3
            End If
            If jj = 6 Then
                da = 3 : da1 = 3
            End If
            If jj = 7 Then
                da = 3 : da1 = 3
            End If
            ' Kol counts the '$' cells of the current pattern and L is the zero-based line number;
            ' both restart for each resource.
            Kol = 0
            L = 0
            reader = System.IO.File.OpenText(file_Name)
            a = reader.ReadLine

            ' In Visual Basic a String compared with Nothing is treated as empty, so reading stops
            ' at end of file and also at the first empty line.
            Do While a <> Nothing
                i_end = a.Length - 1
                For I = 0 To i_end
                    ' Option Strict Off lets the one-character Substring be assigned to the Char
                    ' vByte.
                    vByte = a.Substring(I, 1)
                    If vByte = "$" Then
                        If Kol >= 0 And Kol <= 9 Then
                            ' Offset = rows from the anchor times vSizePole2, plus columns from
                            ' the anchor. Example: with da1 = 2 and da = 3, a '$' on line L = 4 at
                            ' column I = 5 gives 2 * vSizePole2 + 2, which is 32 if vSizePole2 is
                            ' 15. Only the first ten '$' are stored, because Kol stops advancing
                            ' at 10.
                            q24(jj, Kol) = (L - da1) * vSizePole2 + (I - da)
                            Kol = Kol + 1
                        End If
                    End If
                    ' Each letter marks a single named cell; if a letter appears more than once,
                    ' its last occurrence wins.
                    If vByte = "V" Then
                        q24(jj, 10) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "O" Then
                        q24(jj, 11) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "N" Then
                        q24(jj, 12) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "Y" Then
                        q24(jj, 13) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "X" Then
                        q24(jj, 14) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "C" Then
                        q24(jj, 15) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "Z" Then
                        q24(jj, 16) = (L - da1) * vSizePole2 + (I - da)
                    End If
                    If vByte = "M" Then
                        q24(jj, 17) = (L - da1) * vSizePole2 + (I - da)
                    End If

                Next I
                L = L + 1
                a = reader.ReadLine
            Loop
            ' The reader must be closed before the Delete, because the open stream keeps the file
            ' in use.
            reader.Close()
            System.IO.File.Delete(file_Name)
        Next jj

        If n = 2 Then
            ' The n = 2 scan runs only when Igrok is "0"; for any other value nothing is searched.
            If Igrok = "0" Then
                For I = 0 To vNumPozicIgrok24 - 1
                    ' Columns 2 and 3 of each row are two linear cell indices. Their distance y
                    ' picks the pattern group: y = 1 uses patterns 0-3 and y = vSizePole2 uses
                    ' patterns 4-7, while any other distance matches nothing.
                    r = vPozicIgrok24(I, 2) : r12 = vPozicIgrok24(I, 3)
                    y = Math.Abs(r - r12)
                    If r < r12 Then
                        aa = r
                    End If
                    If r > r12 Then
                        aa = r12
                    End If
                    ' f.fRez_N splits the anchor index aa into f.i and f.j, copied into a1 and a2
                    ' for the bounds tests below.
                    f.fRez_N(vSizePole2, aa)
                    a1 = f.i : a2 = f.j
                    ' jj is reused here as the pattern counter 0-3 within the chosen group; the
                    ' parsing loop is done with it.
                    jj = 0
                    Do
                        j = 0
                        If y = vSizePole2 Then
                            If jj = 0 Then
                                ' Each pattern has its own allowed range for the anchor. Example:
                                ' with vSizePole2 = 15, pattern 4 is tried only when a1 is in
                                ' 2..11 and a2 is in 3..10.
                                If a1 >= 2 And a1 <= vSizePole2 - 4 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 4
                                End If
                            End If
                            If jj = 1 Then
                                If a1 >= 2 And a1 <= vSizePole2 - 4 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 5
                                End If
                            End If
                            If jj = 2 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 3 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 6
                                End If
                            End If
                            If jj = 3 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 3 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 7
                                End If
                            End If
                        End If
                        If y = 1 Then
                            If jj = 0 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 2 And a2 <= vSizePole2 - 4 Then
                                    j = 1 : c = 0
                                End If
                            End If
                            If jj = 1 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 2 And a2 <= vSizePole2 - 4 Then
                                    j = 1 : c = 1
                                End If
                            End If
                            If jj = 2 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 3 And a2 <= vSizePole2 - 3 Then
                                    j = 1 : c = 2
                                End If
                            End If
                            If jj = 3 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 3 And a2 <= vSizePole2 - 3 Then
                                    j = 1 : c = 3
                                End If
                            End If
                        End If
                        ' j = 1 only when the anchor passed the bounds for pattern jj in this
                        ' orientation; c is then the q24 row to test.
                        If j = 1 Then
                            ' Kol now serves as the failure flag. The candidate and side cells
                            ' start at -1, so a scan that never reaches them fails the final
                            ' check.
                            Kol = 0 : p = -1 : p1 = -1 : a3 = -1 : a4 = -1 : a9 = -1 : a8 = -1
                            For K = 0 To 17
                                r12 = q24(c, K) + aa
                                f.fRez_N(vSizePole2, r12)
                                ' The board is indexed as vpole2(f.j, f.i), the reverse of the
                                ' f.i, f.j order returned by fRez_N.
                                a = vpole2(f.j, f.i)
                                ' Slots 0-14 (the '$' cells and V, O, N, Y, X) must not hold
                                ' Protivnik. In this single-line If, the colon-joined statements
                                ' all belong to the inner If, so Kol = 1 and Exit For happen only
                                ' on a hit.
                                If K >= 0 And K <= 14 Then If a = Protivnik Then Kol = 1 : Exit For
                                ' a9, a8, a4 and a3 record the O, N, Y and X cells. A Protivnik in
                                ' any of them has already ended the loop above, so each gets r12
                                ' whenever K reaches it.
                                If K = 11 Then
                                    If a = Protivnik Then a9 = -1 Else a9 = r12
                                End If
                                If K = 12 Then
                                    If a = Protivnik Then a8 = -1 Else a8 = r12
                                End If
                                If K = 13 Then
                                    If a = Protivnik Then a4 = -1 Else a4 = r12
                                End If
                                If K = 14 Then
                                    If a = Protivnik Then a3 = -1 Else a3 = r12
                                End If
                                If K = 15 Then
                                    ' The C cell must already hold Igrok.
                                    If Not (a = Igrok) Then Kol = 1 : Exit For
                                End If
                                ' Z and M are the two candidate cells. An Igrok mark there rejects
                                ' the whole pattern, a Protivnik mark rules out only that
                                ' candidate, and any other content keeps the candidate.
                                If K = 16 Then
                                    If a = Igrok Then Kol = 1 : Exit For
                                    If a = Protivnik Then p = -1 Else p = r12
                                End If
                                If K = 17 Then
                                    If a = Igrok Then Kol = 1 : Exit For
                                    If a = Protivnik Then p1 = -1 Else p1 = r12
                                End If
                            Next K
                            ' The pattern is accepted when nothing failed, at least one candidate
                            ' is open, and all four side cells were recorded.
                            If Kol = 0 And (p >= 0 Or p1 >= 0) And a3 >= 0 And a4 >= 0 And a8 >= 0 And a9 >= 0 Then
                                If p >= 0 Then
                                    ' Candidate Z is judged with the X and Y cells, and candidate
                                    ' M with N and O. Z is tested first, so Z wins when both pass.
                                    a5 = q24(c, 14) + aa : a7 = q24(c, 13) + aa
                                    ' Both side cells must give a nonzero result from
                                    ' f2.fNotToLoseAdvantage, called with the fixed extra
                                    ' arguments -1, -1, 0.
                                    If f2.fNotToLoseAdvantage(a5, -1, -1, 0) <> 0 And f2.fNotToLoseAdvantage(a7, -1, -1, 0) <> 0 Then
                                        vPozicIgrok = p : vFlag3 = 1 : Exit Sub
                                    End If
                                End If
                                If p1 >= 0 Then
                                    a5 = q24(c, 12) + aa : a7 = q24(c, 11) + aa
                                    If f2.fNotToLoseAdvantage(a5, -1, -1, 0) <> 0 And f2.fNotToLoseAdvantage(a7, -1, -1, 0) <> 0 Then
                                        vPozicIgrok = p1 : vFlag3 = 1 : Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        ' Patterns are tried in order and the first accepted one ends the Sub, so
                        ' earlier pairs in the list and lower pattern numbers take precedence.
                        jj = jj + 1
                    Loop Until jj > 3
                Next I
            End If
        End If
        ' Mirrors the n = 2 branch for the pairs in vPozicProtivnik24, with Igrok and Protivnik
        ' swapped in the cell tests; the result still goes into vPozicIgrok.
        If n = 1 Then
            If Protivnik = "0" Then
                For I = 0 To vNumPozicProtivnik24 - 1
                    r = vPozicProtivnik24(I, 2) : r12 = vPozicProtivnik24(I, 3)
                    ' The orientation rule, anchor choice and bounds are the same as in the n = 2
                    ' branch.
                    y = Math.Abs(r - r12)
                    If r < r12 Then
                        aa = r
                    End If
                    If r > r12 Then
                        aa = r12
                    End If
                    f.fRez_N(vSizePole2, aa)
                    a1 = f.i : a2 = f.j
                    jj = 0
                    Do
                        j = 0
                        If y = vSizePole2 Then
                            If jj = 0 Then
                                If a1 >= 2 And a1 <= vSizePole2 - 4 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 4
                                End If
                            End If
                            If jj = 1 Then
                                If a1 >= 2 And a1 <= vSizePole2 - 4 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 5
                                End If
                            End If
                            If jj = 2 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 3 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 6
                                End If
                            End If
                            If jj = 3 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 3 And a2 >= 3 And a2 <= vSizePole2 - 5 Then
                                    j = 1 : c = 7
                                End If
                            End If
                        End If
                        If y = 1 Then
                            If jj = 0 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 2 And a2 <= vSizePole2 - 4 Then
                                    j = 1 : c = 0
                                End If
                            End If
                            If jj = 1 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 2 And a2 <= vSizePole2 - 4 Then
                                    j = 1 : c = 1
                                End If
                            End If
                            If jj = 2 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 3 And a2 <= vSizePole2 - 3 Then
                                    j = 1 : c = 2
                                End If
                            End If
                            If jj = 3 Then
                                If a1 >= 3 And a1 <= vSizePole2 - 5 And a2 >= 3 And a2 <= vSizePole2 - 3 Then
                                    j = 1 : c = 3
                                End If
                            End If
                        End If
                        If j = 1 Then
                            ' The same reset as above: the -1 defaults make an early exit fail the
                            ' acceptance test.
                            Kol = 0 : p = -1 : p1 = -1 : a3 = -1 : a4 = -1 : a9 = -1 : a8 = -1
                            For K = 0 To 17
                                r12 = q24(c, K) + aa
                                f.fRez_N(vSizePole2, r12)
                                a = vpole2(f.j, f.i)
                                ' Here an Igrok mark in slots 0-14 rejects the pattern.
                                If K >= 0 And K <= 14 Then If a = Igrok Then Kol = 1 : Exit For
                                If K = 11 Then
                                    If a = Igrok Then a9 = -1 Else a9 = r12
                                End If
                                If K = 12 Then
                                    If a = Igrok Then a8 = -1 Else a8 = r12
                                End If
                                If K = 13 Then
                                    If a = Igrok Then a4 = -1 Else a4 = r12
                                End If
                                If K = 14 Then
                                    If a = Igrok Then a3 = -1 Else a3 = r12
                                End If
                                If K = 15 Then
                                    ' The C cell must already hold Protivnik, the counterpart of
                                    ' the Igrok test in the n = 2 branch.
                                    If Not (a = Protivnik) Then Kol = 1 : Exit For
                                End If
                                If K = 16 Then
                                    ' Unlike the slots above, the Z and M tests are not swapped:
                                    ' Igrok still rejects the pattern, and Protivnik still only
                                    ' rules out that candidate.
                                    If a = Igrok Then Kol = 1 : Exit For
                                    If a = Protivnik Then p = -1 Else p = r12
                                End If
                                If K = 17 Then
                                    If a = Igrok Then Kol = 1 : Exit For
                                    If a = Protivnik Then p1 = -1 Else p1 = r12
                                End If
                            Next K
                            If Kol = 0 And (p >= 0 Or p1 >= 0) And a3 >= 0 And a4 >= 0 And a8 >= 0 And a9 >= 0 Then
                                If p >= 0 Then
                                    a5 = q24(c, 14) + aa : a7 = q24(c, 13) + aa
                                    ' Both side cells must give 0 from f2.fAdvantage_prize, unlike
                                    ' the nonzero test that the n = 2 branch applies with
                                    ' fNotToLoseAdvantage.
                                    If f2.fAdvantage_prize(a5, -1, -1, 0) = 0 And f2.fAdvantage_prize(a7, -1, -1, 0) = 0 Then
                                        vPozicIgrok = p : vFlag3 = 1 : Exit Sub
                                    End If
                                End If
                                If p1 >= 0 Then
                                    a5 = q24(c, 12) + aa : a7 = q24(c, 11) + aa
                                    If f2.fAdvantage_prize(a5, -1, -1, 0) = 0 And f2.fAdvantage_prize(a7, -1, -1, 0) = 0 Then
                                        ' Candidate M is used only when Z was not open or its side
                                        ' cells failed, since a Z acceptance has already returned.
                                        vPozicIgrok = p1 : vFlag3 = 1 : Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        jj = jj + 1
                    Loop Until jj > 3
                Next I
            End If
        End If
    End Sub
End Class
