' Picks a target cell by searching precomputed position tables and a list of move sequences held
' as a text resource. Each routine that finds a candidate writes it to vPozicIgrok, sets vFlag3 to
' 1 and stops at the first hit. Four of the routines join rows of different vPozic* tables on
' equal cell values in column 0, and accept a row only when f2 checks on its other columns give
' the wanted Boolean. fCorrectCoursesOnATextFile instead matches each listed sequence, under eight
' board symmetries and nine one-cell shifts, against the "+" and "0" marks in vpole2. Only
' fCorrectCoursesOnATextFile clears vFlag3; the other routines only set it, so a caller that tests
' vFlag3 after them relies on it having been cleared beforehand.
Partial Public Class myPriv1
    ''' <summary>
    ''' n picks the table family: 2 scans the Igrok tables and filters with fAdvantage_loss_2, 1
    ''' scans the Protivnik tables and filters with fAdvantage_prize_4Z_2, and any other value
    ''' returns without touching vFlag3 or vPozicIgrok. Each 40-table row (cell, partner) is joined
    ''' to every 24-table row whose column 0 equals that cell.
    ''' </summary>
    Private Sub fMass24_Mass40(ByVal n As Integer)
        Dim i, j, p1, q1, r1, o1 As Integer
        If n = 2 Then
            For i = 0 To vNumPozicIgrok40 - 1
                Dim i1 As Integer = vPozicIgrok40(i, 0)
                Dim i2 As Integer = vPozicIgrok40(i, 1)
                ' Only rows whose column-1 partner fails the check go on to the join; the first
                ' row that passes the cell test below ends the whole search.
                If f2.fAdvantage_loss_2(i2) = False Then
                    For j = 0 To vNumPozicIgrok24 - 1
                        ' vPos1_1 is a shared field, so this loop overwrites whatever the caller
                        ' left in it, and it keeps the last scanned cell when no row matches.
                        vPos1_1 = vPozicIgrok24(j, 0)
                        Select Case vPos1_1
                            Case i1
                                p1 = vPozicIgrok24(j, 1)
                                q1 = vPozicIgrok24(j, 4)
                                r1 = vPozicIgrok24(j, 5)
                                o1 = vPozicIgrok24(j, 2)
                                ' All three 24-table columns (1, 4 and 5) must be resolved for n.
                                ' Because And is not short-circuiting, fCourseIsResolved is called
                                ' all three times even after an earlier False.
                                If f2.fCourseIsResolved(p1, n) = True And f2.fCourseIsResolved(q1, n) = True And f2.fCourseIsResolved(r1, n) = True Then
                                    vPozicIgrok = vPos1_1
                                    vFlag3 = 1
                                    Return
                                End If
                        End Select
                    Next
                End If
            Next
        ElseIf n = 1 Then
            ' This branch also reports through vPozicIgrok, the same field the n = 2 branch uses.
            For i = 0 To vNumPozicProtivnik40 - 1
                Dim i1 As Integer = vPozicProtivnik40(i, 0)
                Dim i2 As Integer = vPozicProtivnik40(i, 1)
                If f2.fAdvantage_prize_4Z_2(i2) = False Then
                    For j = 0 To vNumPozicProtivnik24 - 1
                        vPos1_1 = vPozicProtivnik24(j, 0)
                        Select Case vPos1_1
                            Case i1
                                p1 = vPozicProtivnik24(j, 1)
                                q1 = vPozicProtivnik24(j, 4)
                                r1 = vPozicProtivnik24(j, 5)
                                o1 = vPozicProtivnik24(j, 2)

                                If f2.fCourseIsResolved(p1, n) = True And f2.fCourseIsResolved(q1, n) = True And f2.fCourseIsResolved(r1, n) = True Then
                                    vPozicIgrok = vPos1_1
                                    vFlag3 = 1
                                    Return
                                End If
                        End Select
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Does anything only when Protivnik is "0". Chains four tables on one cell a: a 20-row gives
    ''' a, a 30-row must start with a, and a 15-row must start with a. That 15-row's columns 1, 2, 6
    ''' and 7 must all fail fAdvantage_prize_4Z. Finally, some 24-row starting at column 1 or column
    ''' 2 of that 15-row must have columns 1, 4 and 5 that also all fail it.
    ''' </summary>
    Private Sub fProtection_4Z_4_2_3()
        Dim i, j, k, l, a, c, p1, p2, p3, p4, p5, p, p_24, pp, ppk, q1, q2, q3, p_24_2 As Integer
        If Protivnik = "0" Then
            For i = 0 To vNumPozicProtivnik20 - 1
                a = vPozicProtivnik20(i, 0)
                c = vPozicProtivnik20(i, 1)
                For j = 0 To vNumPozicProtivnik30 - 1
                    ' ppk is reset for every 30-row, so it only holds a cell while the current
                    ' 30-row matches a.
                    ppk = -1
                    pp = vPozicProtivnik30(j, 0)
                    If pp = a Then
                        ppk = pp
                        For l = 0 To vNumPozicProtivnik15 - 1
                            p = vPozicProtivnik15(l, 0)
                            If p = a Then
                                p1 = vPozicProtivnik15(l, 0)
                                p2 = vPozicProtivnik15(l, 1)
                                p3 = vPozicProtivnik15(l, 2)
                                p4 = vPozicProtivnik15(l, 6)
                                p5 = vPozicProtivnik15(l, 7)
                                If f2.fAdvantage_prize_4Z(p2) = False And f2.fAdvantage_prize_4Z(p3) = False And f2.fAdvantage_prize_4Z(p4) = False And f2.fAdvantage_prize_4Z(p5) = False Then
                                    For k = 0 To vNumPozicProtivnik24 - 1
                                        p_24 = vPozicProtivnik24(k, 0)
                                        ' A 24-row qualifies when it starts at either of the two
                                        ' 15-row neighbours p2 or p3, not at a itself.
                                        If p_24 = p2 Or p_24 = p3 Then
                                            q1 = vPozicProtivnik24(k, 1)
                                            q2 = vPozicProtivnik24(k, 4)
                                            q3 = vPozicProtivnik24(k, 5)
                                            p_24_2 = vPozicProtivnik24(k, 2)
                                            If f2.fAdvantage_prize_4Z(q1) = False And f2.fAdvantage_prize_4Z(q2) = False And f2.fAdvantage_prize_4Z(q3) = False Then
                                                ' At this point ppk equals a, so the reported cell
                                                ' is the shared cell of the 20-, 30- and 15-rows.
                                                vPozicIgrok = ppk
                                                vFlag3 = 1
                                                Return
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Matches move sequences from the Correct_courses resource against vpole2 and, on a match,
    ''' reports the next cell of the sequence as vPozicIgrok. It makes up to three passes over the
    ''' text, each more permissive about the sequence length and side flags. Each non-comment line
    ''' is tried in 9 shift directions times 8 symmetries, and the first full match jumps to label 2
    ''' and ends all passes.
    ''' </summary>
    Private Sub fCorrectCoursesOnATextFile()

        Dim CourseText As String
        Dim charstr As Char
        Dim i, i1 As Integer
        Dim mas30(,,) As Integer
        Dim fNameHodTemp, strngNestStr As String
        Dim r1 As Integer
        Dim FlagSost As Integer
        Dim Flag1Nestr, Flag4Nestr, iFlagIzn, FlagIzn1, FlagIzn4 As Integer
        Dim i2Izn As Integer
        Dim izn1 As String
        Dim iPrevBar, iFlagIzn1, iFlagIzn2 As Integer
        Dim i4, i5 As Integer
        Dim sr As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter
        Dim Flag5 As Integer
        Dim iFlagIznNest As Integer
        Dim iiz, iLenStr, iNapr, iSdvig As Integer
        vFlag3 = 0
        ' mas30(t, r, c) gives the flat index of board cell (r, c) after symmetry t of a
        ' vSizePole2-square board. 0 is identity, 1 and 5 are mirrors, 3 and 7 are the diagonal
        ' reflections, and 2, 4 and 6 are rotations. Each cell is assigned on its own, so the loop
        ' directions below do not change the result.
        ReDim Preserve mas30(7, vSizePole2 - 1, vSizePole2 - 1)
        For i4 = 0 To vSizePole2 - 1
            For i5 = 0 To vSizePole2 - 1
                mas30(0, i4, i5) = i4 * vSizePole2 + i5
            Next
        Next
        For i4 = 0 To vSizePole2 - 1
            For i5 = 0 To vSizePole2 - 1
                mas30(1, i4, i5) = i4 * vSizePole2 + (vSizePole2 - 1 - i5)
            Next
        Next
        ' Worked example for vSizePole2 = 3 and cell (1, 0): tables 0 to 7 give 3, 5, 7, 1, 5, 3,
        ' 1 and 7.
        For i5 = vSizePole2 - 1 To 0 Step -1
            For i4 = 0 To vSizePole2 - 1
                mas30(2, i4, i5) = (vSizePole2 - 1 - i5) * vSizePole2 + i4
            Next
        Next

        For i5 = 0 To vSizePole2 - 1
            For i4 = 0 To vSizePole2 - 1
                mas30(3, i4, i5) = i5 * vSizePole2 + i4
            Next
        Next


        For i4 = vSizePole2 - 1 To 0 Step -1
            For i5 = vSizePole2 - 1 To 0 Step -1
                mas30(4, i4, i5) = (vSizePole2 - 1 - i4) * vSizePole2 + (vSizePole2 - 1 - i5)
            Next
        Next

        For i4 = vSizePole2 - 1 To 0 Step -1
            For i5 = 0 To vSizePole2 - 1
                mas30(5, i4, i5) = (vSizePole2 - 1 - i4) * vSizePole2 + i5
            Next
        Next

        For i5 = 0 To vSizePole2 - 1
            For i4 = vSizePole2 - 1 To 0 Step -1
                mas30(6, i4, i5) = i5 * vSizePole2 + (vSizePole2 - 1 - i4)
            Next
        Next

        For i5 = vSizePole2 - 1 To 0 Step -1
            For i4 = vSizePole2 - 1 To 0 Step -1
                mas30(7, i4, i5) = (vSizePole2 - 1 - i5) * vSizePole2 + (vSizePole2 - 1 - i4)
            Next
        Next
        ' The resource text is written to a temp file and read back with ReadLine so it can be
        ' processed line by line. The file is deleted after the pass loop.
        fNameHodTemp = System.IO.Path.GetTempFileName()
        sw = System.IO.File.CreateText(fNameHodTemp)
        sw.WriteLine(My.Resources.Correct_courses)
        sw.Close()
        ' i5 is reused as the pass number. Pass 0 accepts only sequences whose length field is
        ' exactly vNumHod + 1; passes 1 and 2 accept any length above vNumHod, but each drops
        ' different combinations of the side flags.
        For i5 = 0 To 2
            sr = System.IO.File.OpenText(fNameHodTemp)
            CourseText = sr.ReadLine
            ' In VB, a String compared to Nothing with = is also equal to "", so reading stops at
            ' end of file or at the first empty line.
            Do Until CourseText = Nothing
                charstr = CourseText.Substring(0, 1)
                ' Lines starting with ";" are comments and are skipped whole.
                If charstr <> ";" Then
                    iLenStr = CourseText.Length
                    ' iSdvig is a flat-index offset added to every mapped cell: 0 for no shift,
                    ' then the eight neighbour steps. For example, -vSizePole2 - 1 is one row up
                    ' and one column left.
                    For iNapr = 0 To 8
                        Select Case iNapr
                            Case 0
                                iSdvig = 0
                            Case 1
                                iSdvig = -1 * vSizePole2 - 1
                            Case 2
                                iSdvig = -1 * vSizePole2
                            Case 3
                                iSdvig = -1 * vSizePole2 + 1
                            Case 4
                                iSdvig = -1
                            Case 5
                                iSdvig = 1
                            Case 6
                                iSdvig = vSizePole2 - 1
                            Case 7
                                iSdvig = vSizePole2
                            Case 8
                                iSdvig = vSizePole2 + 1
                        End Select
                        ' All per-attempt parse state is reset here, so each symmetry and
                        ' direction pair rereads the line from its first character.
                        For i4 = 0 To 7
                            FlagSost = 0
                            Flag5 = 0
                            iFlagIzn2 = 0
                            iFlagIzn1 = 0
                            Flag4Nestr = 0
                            iPrevBar = -1
                            r1 = -1
                            Flag1Nestr = 0
                            FlagIzn1 = 0
                            FlagIzn4 = 0
                            i2Izn = 0
                            strngNestStr = ""
                            iFlagIzn = 0
                            ' Line layout as parsed: an optional "[" at 0, a "+" at 1 or "0" at 2
                            ' marking the side, then fields separated by "|". The first field is
                            ' the length, and later fields are cell indexes. A "]" or a ";" ends
                            ' the line early.
                            For i = 0 To iLenStr - 1
                                charstr = CourseText.Substring(i, 1)
                                If charstr = ";" Then
                                    Exit For
                                ElseIf charstr = "[" And i = 0 Then
                                    FlagSost = 1
                                ElseIf charstr = "]" Then
                                    Flag5 = 1
                                    Exit For
                                ElseIf charstr = "+" And i = 1 And Igrok = "+" Then
                                    iFlagIzn2 = 1
                                ElseIf charstr = "0" And i = 2 And Igrok = "0" Then
                                    iFlagIzn1 = 1
                                ElseIf charstr = "|" And Flag1Nestr = 0 Then
                                    Flag1Nestr = 1
                                    iPrevBar = i 'Запомнили N1 - 1
                                ElseIf charstr = "|" And Flag1Nestr = 1 Then
                                    ' Text between the previous bar and this one is one field. A
                                    ' field that fCheckInteger rejects becomes -1.
                                    r1 = i
                                    strngNestStr = CourseText.Substring(iPrevBar + 1, r1 - iPrevBar - 1)
                                    iPrevBar = i
                                    'Проверяем на строку на пустоту!!!
                                    If f.fCheckInteger(strngNestStr) = True Then
                                        iiz = System.Convert.ToInt32(strngNestStr)
                                    Else
                                        iiz = -1
                                    End If

                                    ' The first field is the sequence length. Lines no longer than
                                    ' the current move count vNumHod are always dropped; the
                                    ' pass-specific tests below then filter by length and side
                                    ' flags.
                                    If Flag4Nestr = 0 Then
                                        i1 = iiz
                                        Flag4Nestr = 1
                                        If i1 <= vNumHod Then
                                            Exit For
                                        ElseIf i5 = 0 And i1 > vNumHod + 1 Then
                                            Exit For
                                        ElseIf i5 = 1 And iFlagIzn2 = 1 And iFlagIzn1 = 1 Then 'Выкидываем основную ветку
                                            Exit For
                                        ElseIf i5 = 2 And (iFlagIzn2 = 1 And iFlagIzn1 = 0 Or iFlagIzn2 = 0 And iFlagIzn1 = 1) Then
                                            Exit For
                                        End If

                                    ElseIf Flag4Nestr = 1 Then
                                        iFlagIznNest = 0
                                        f.fRez_N(vSizePole2, iiz)
                                        ' If f2.fZonaPole returns True for the raw field cell, the
                                        ' whole line is abandoned via label 3, including every
                                        ' remaining symmetry and direction, not just this attempt.
                                        If f2.fZonaPole(f.j, f.i, 0, 0, 0) Then
                                            GoTo 3
                                        End If
                                        ' The cell is remapped through the current symmetry, using
                                        ' f.j as the first index and f.i as the second, and is
                                        ' then tested again the same way.
                                        iiz = mas30(i4, f.j, f.i)

                                        f.fRez_N(vSizePole2, iiz)
                                        If f2.fZonaPole(f.j, f.i, 0, 0, 0) Then
                                            GoTo 3
                                        End If

                                        ' Whether the mapped, unshifted cell already holds a mark
                                        ' decides below whether a True from the shifted fZonaPole
                                        ' test ends this attempt.
                                        izn1 = vpole2(f.j, f.i)
                                        If izn1 = "+" Or izn1 = "0" Then
                                            iFlagIznNest = 1
                                        End If
                                        ' The shift is applied after the symmetry mapping, so it
                                        ' acts on board coordinates, not on the listed ones.
                                        iiz = iiz + iSdvig
                                        f.fRez_N(vSizePole2, iiz)
                                        If f2.fZonaPole(f.j, f.i, iSdvig, 0, 1) Then
                                            If iFlagIznNest = 1 Then
                                                Exit For
                                            End If
                                        End If

                                        ' FlagIzn1 and FlagIzn4 form a two-state machine: state
                                        ' (0,0) or (0,1) expects a "+" on the board, and state
                                        ' (1,0) expects a "0". Successive fields must therefore
                                        ' alternate "+", "0", "+" and so on, starting with "+".
                                        ' Any mismatch ends this attempt.
                                        If FlagIzn1 = 0 And FlagIzn4 = 0 Or FlagIzn1 = 0 And FlagIzn4 = 1 Then
                                            ' When vNumHod cells have already matched and the line
                                            ' is marked for side "+", the current cell is the
                                            ' answer and is not checked on the board. Example:
                                            ' vNumHod = 2, Igrok "+", line "[+..." with length 3
                                            ' and cells a, b, c: a must be "+" and b must be "0",
                                            ' then the transformed and shifted c is reported.
                                            If Igrok = "+" And iFlagIzn2 = 1 And iFlagIzn = vNumHod Then
                                                vFlag3 = 1
                                                vPozicIgrok = iiz
                                                GoTo 2
                                            End If
                                            f.fRez_N(vSizePole2, iiz)
                                            izn1 = vpole2(f.j, f.i)
                                            If izn1 = "+" Then
                                                '4izn -1+0
                                                FlagIzn1 = 1
                                                FlagIzn4 = 0
                                            Else '4izn 1-0+
                                                i2Izn = 1
                                                Exit For
                                            End If

                                        ElseIf FlagIzn1 = 1 And FlagIzn4 = 0 Then
                                            ' Same answer rule for side "0"; it is reached after
                                            ' an odd number of matched cells, so the board cell
                                            ' before the answer must hold "+".
                                            If Igrok = "0" And iFlagIzn1 = 1 And iFlagIzn = vNumHod Then
                                                vFlag3 = 1
                                                vPozicIgrok = iiz
                                                GoTo 2
                                            End If
                                            f.fRez_N(vSizePole2, iiz)
                                            izn1 = vpole2(f.j, f.i)
                                            If izn1 = "0" Then
                                                '4izn -1+0
                                                FlagIzn1 = 0
                                                FlagIzn4 = 1
                                            Else '4izn 1-0+
                                                i2Izn = 1
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If

                                        ' iFlagIzn counts matched board cells and is compared to
                                        ' vNumHod to spot the answer field.
                                        iFlagIzn = iFlagIzn + 1

                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
3:
                ' Label 3 is the target of the fZonaPole escapes, so those escapes go straight to
                ' the next line of the file.
                CourseText = sr.ReadLine
            Loop
2:
            ' Label 2 is reached only on a found answer. It closes the reader, and the vFlag3 test
            ' then leaves the pass loop, so later passes are skipped.
            sr.Close()
            If vFlag3 = 1 Then
                Exit For
            End If
        Next
        System.IO.File.Delete(fNameHodTemp)
    End Sub
    ''' <summary>
    ''' Scans 26-table rows of type 1 (column 2). Each such row's cells p2, p3 and p4 are tried as
    ''' the reported cell via a chain: 24-row at p1, then 13-row at that cell, then a 20-row on one
    ''' of its three neighbours, then a 24-row on one of the other two.
    ''' </summary>
    Private Sub fProtection_Combo23()

        Dim q1, q2, q9_12, q5 As Integer
        Dim i, j, k, l, x, p1, p2, p3, p4, p9, p9_12, p5 As Integer
        Dim pq4, pq4_9_12, pq4_5, pq4_6, pq4_1 As Integer
        Dim q3, q4, p4_24, p9_12_24 As Integer
        For i = 0 To vNumPozicProtivnik26 - 1
            Select Case vPozicProtivnik26(i, 2)
                Case 1
                    p1 = vPozicProtivnik26(i, 0)
                    p2 = vPozicProtivnik26(i, 3)
                    p3 = vPozicProtivnik26(i, 4)
                    p4 = vPozicProtivnik26(i, 5)
                    p9_12 = vPozicProtivnik26(i, 11)
                    ' The whole row is skipped when fAdvantage_prize(p3, p9_12, -1, 0) is True.
                    If f2.fAdvantage_prize(p3, p9_12, -1, 0) = False Then
                        For j = 0 To vNumPozicProtivnik24 - 1
                            vPos1_1 = vPozicProtivnik24(j, 0)
                            Select Case vPos1_1
                                Case p1
                                    For k = 0 To vNumPozicProtivnik13 - 1
                                        vPos1_1 = vPozicProtivnik13(k, 0)
                                        Select Case vPos1_1
                                            Case p2, p3, p4
                                                ' The inner scans keep overwriting the shared
                                                ' vPos1_1, so the matched 13-row cell is saved in
                                                ' vPos2_1 for reporting.
                                                vPos2_1 = vPos1_1
                                                pq4 = vPozicProtivnik13(k, 0)
                                                pq4_9_12 = vPozicProtivnik13(k, 3)
                                                pq4_5 = vPozicProtivnik13(k, 4)
                                                pq4_6 = vPozicProtivnik13(k, 5)
                                                pq4_1 = vPozicProtivnik13(k, 1)
                                                l = 0

                                                If l = 0 Then
                                                    For x = 0 To vNumPozicProtivnik20 - 1
                                                        vPos1_1 = vPozicProtivnik20(x, 0)
                                                        Select Case vPos1_1
                                                            ' A 20-row qualifies when it starts at the 13-row's
                                                            ' own cell or at one of its neighbours in columns 3,
                                                            ' 4 and 5. The test below excludes the own cell and
                                                            ' requires fAdvantage_prize on the 20-row's column 1
                                                            ' to be False.
                                                            Case pq4, pq4_9_12, pq4_5, pq4_6
                                                                q2 = vPozicProtivnik20(x, 0)
                                                                q9_12 = vPozicProtivnik20(x, 1)
                                                                If q2 <> pq4 And f2.fAdvantage_prize(q9_12, -1, -1, 0) = False Then
                                                                    l = 1
                                                                    Exit For
                                                                End If
                                                        End Select
                                                    Next
                                                End If

                                                If l = 1 Then
                                                    ' q2 is the neighbour found above; p9 and q5 become
                                                    ' the other two neighbours. For example, if q2 is
                                                    ' column 4, p9 and q5 are columns 3 and 5.
                                                    Select Case q2
                                                        Case pq4_9_12 : p9 = pq4_5 : q5 = pq4_6
                                                        Case pq4_5 : p9 = pq4_9_12 : q5 = pq4_6
                                                        Case pq4_6 : p9 = pq4_9_12 : q5 = pq4_5
                                                    End Select

                                                    For x = 0 To vNumPozicProtivnik24 - 1
                                                        vPos1_1 = vPozicProtivnik24(x, 0)
                                                        Select Case vPos1_1
                                                            Case p9, q5
                                                                q1 = vPozicProtivnik24(x, 1)
                                                                p5 = vPozicProtivnik24(x, 4)
                                                                p9_12_24 = vPozicProtivnik24(x, 5)
                                                                p4_24 = vPozicProtivnik24(x, 2)
                                                                q3 = vPozicProtivnik24(x, 3)
                                                                q4 = vPozicProtivnik24(x, 0)
                                                                ' The first 24-row on p9 or q5 whose columns 1 and 2
                                                                ' make fAdvantage_prize False ends the search with
                                                                ' the saved 13-row cell.
                                                                If f2.fAdvantage_prize(q1, p4_24, -1, 0) = False Then
                                                                    vPozicIgrok = vPos2_1
                                                                    vFlag3 = 1
                                                                    Return
                                                                End If
                                                        End Select
                                                    Next
                                                End If
                                        End Select
                                    Next
                            End Select
                        Next
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' For each 20-row (i1, i2), joins the 24-rows starting at i1 whose columns 4 and 5 both differ
    ''' from i2. It then reports the first Igrok 20-row that starts at column 1, 4 or 5 of that
    ''' 24-row, or at i2, and for which fNotToLoseAdvantage on its column 1 returns True.
    ''' </summary>
    Private Sub fProtection_4ZIgrok_4ZProtivnik_3Protivnik()
        Dim i, j, k, a, c1, p1, p2, p3, p4, p5, p24 As Integer
        For i = 0 To vNumPozicProtivnik20 - 1
            Dim i1 As Integer = vPozicProtivnik20(i, 0)
            Dim i2 As Integer = vPozicProtivnik20(i, 1)
            For j = 0 To vNumPozicProtivnik24 - 1
                vPos1_1 = vPozicProtivnik24(j, 0)
                Select Case vPos1_1
                    Case i1
                        p1 = vPozicProtivnik24(j, 1)
                        p2 = vPozicProtivnik24(j, 4)
                        p3 = vPozicProtivnik24(j, 5)
                        p4 = vPozicProtivnik24(j, 2)
                        p5 = vPozicProtivnik24(j, 3)
                        p24 = vPozicProtivnik24(j, 0)
                        If p2 <> i2 And p3 <> i2 Then
                            For k = 0 To vNumPozicIgrok20 - 1
                                vPos1_1 = vPozicIgrok20(k, 0)
                                Select Case vPos1_1
                                    Case p1, p2, p3, i2
                                        a = vPozicIgrok20(k, 0)
                                        c1 = vPozicIgrok20(k, 1)
                                        If f2.fNotToLoseAdvantage(c1, -1, -1, 4) = True Then 'проверка
                                            ' vPos1_1 was just set from the Igrok 20-row, so the
                                            ' reported cell is that row's column 0.
                                            vPozicIgrok = vPos1_1
                                            vFlag3 = 1
                                            Return
                                        End If
                                End Select
                            Next
                        End If
                End Select
            Next
        Next
    End Sub
End Class
