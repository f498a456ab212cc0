''' <summary>
''' Scans a square board for six-cell line patterns in every direction, records the matching cells,
''' and marks closed cages on the caller's board. fPriv3_Main copies the caller's board into
''' vpole2_2 and then runs two passes. Each pass resets the shared position lists and matches the
''' patterns built in dShablon3D through fCombination3D at every cell and direction. It then hands
''' vpole12 to the myShablons_1_2, myPriv5_2, myPriv6_2 and myPriv4_2 objects. The module arrays are
''' the state shared with those objects, and each list keeps its length in its vNum counter. Pass 0
''' tallies vPozicClosedCages into vPozicBlockCross2; only the pass 1 scan can see that tally.
''' </summary>
Module myGlobal2
    Public vNumPozicClosedCages As Integer
    Public vPozicClosedCages(1000) As Integer ''ОПАСНОСТЬ!!
    Public Const BLOCK_SIZE2 As Integer = 1000 ''ОПАСНОСТЬ!!!
    Public vNumPozicCross As Integer
    ''' <summary>
    ''' Rows appended by fIf3: column 0 is the v1 position, column 1 is vFlagClose, and columns 2
    ''' and 3 are the first two "+" cells (v5, v6), with -1 where there is none.
    ''' </summary>
    Public vPozicCross(1000, 3) As Integer ''ОПАСНОСТЬ!!
    '' оси координат: X(0,1,2,...); Y(0,1,2,...)
    Public vNumPozicBlockCross As Integer
    Public vPozicBlockCross(1000) As Integer
    '' оси координат: X(0,1,2,...); Y(0,1,2,...)
    Public vpole2_2(,) As Char
    Public vSizePole2_2 As Integer
    Public vNumPozicCross2, vNumPozicCross3 As Integer
    Public vPozicCross2(1000) As Integer
    ''ОПАСНОСТЬ!!
    Public Protivnik2, Igrok2 As Char
    Public vCountS2 As Integer
    Public vNumPozicBlockCross2 As Integer
    Public vPozicCross3(1000) As Integer ''ОПАСНОСТЬ!!
    ''' <summary>
    ''' Column 0 holds a distinct position from vPozicClosedCages and column 1 how often it occurred
    ''' in pass 0; fCombination3D compares these counts with 2, 6, 9 and 13.
    ''' </summary>
    Public vPozicBlockCross2(1000, 1) As Integer
    Public vNumPozic5Z As Integer
    Public vPozic5Z(1000, 4) As Integer
    Public vNumPozicF6 As Integer
    Public vPozicF6(1000, 1) As Integer
End Module
Public Class myPriv3_2
    Dim vFlag, vFlagError As Integer
    Dim obj3_1 As New myShablons_1_2
    Dim obj6 As New myPriv4_2
    Dim obj7 As New myPriv6_2
    Dim obj5 As New myPriv5_2
    ''' <summary>
    ''' Turns every "R" mark back into "."; a missing board, a zero size or an element count other
    ''' than vSizePole squared leaves the board untouched.
    ''' </summary>
    Public Sub fClearClosedCages(ByRef vpole(,) As Char, ByRef vSizePole As Integer)

        If vpole Is Nothing Then

        ElseIf vSizePole = 0 Then

        ElseIf vpole.Length <> (vSizePole ^ 2) Then

        Else
            For vvj = 0 To vSizePole - 1
                For vvi = 0 To vSizePole - 1
                    s = vpole(vvj, vvi)
                    If s = "R" Then vpole(vvj, vvi) = "."
                Next
            Next
        End If
    End Sub
    Public Sub fPriv3_Main(ByRef vpole(,) As Char, ByRef vpole12(,) As Char, ByRef vSizePole As Integer, ByVal vSimvol As String)
        If vpole Is Nothing Then

        ElseIf vSizePole = 0 Then


        ElseIf vpole.Length <> (vSizePole ^ 2) Then

        Else
            fClearClosedCages(vpole, vSizePole)
            ' Only "+" gets past these checks, so whenever the scan runs Igrok2 is "+" and
            ' Protivnik2 is "0".
            If vSimvol = "0" Then Exit Sub
            If vSimvol = "+" Then
                Igrok2 = "+"
                Protivnik2 = "0"
            End If
            If vSimvol <> "+" And vSimvol <> "0" Then Exit Sub
            vSizePole2_2 = vSizePole
            vpole2_2 = Nothing
            ' vpole2_2 was just set to Nothing, so Preserve keeps nothing and the copy is rebuilt
            ' at the caller's size.
            ReDim Preserve vpole2_2(vSizePole2_2 - 1, vSizePole2_2 - 1)
            For j = 0 To vSizePole2_2 - 1
                For i = 0 To vSizePole2_2 - 1
                    vpole2_2(j, i) = vpole(j, i)
                Next
            Next
            ' Reset once per call, not per pass, so counts gathered in pass 0 are still there in
            ' pass 1.
            vNumPozicBlockCross2 = 0
            For z = 0 To BLOCK_SIZE2
                vPozicBlockCross2(z, 0) = -1
                vPozicBlockCross2(z, 1) = 0
            Next

            For vPass = 0 To 1
                If vpole12 Is Nothing Then

                Else
                    For j = 0 To vSizePole2_2 - 1
                        For i = 0 To vSizePole2_2 - 1
                            ' vpole12 must be at least vSizePole2_2 by vSizePole2_2 here.
                            vpole12(j, i) = "."
                        Next
                    Next
                End If

                ' Every list is refilled from scratch in each pass; -1 marks an empty slot and the
                ' counters below restart at 0.
                For z = 0 To BLOCK_SIZE2
                    vPozicClosedCages(z) = -1
                    vPozicCross(z, 0) = -1
                    vPozicCross(z, 1) = -1
                    vPozicCross(z, 2) = -1
                    vPozicCross(z, 3) = -1
                    vPozicBlockCross(z) = -1
                    vPozic5Z(z, 0) = -1
                    vPozic5Z(z, 1) = -1
                    vPozic5Z(z, 2) = -1
                    vPozic5Z(z, 3) = -1
                    vPozic5Z(z, 4) = -1
                    vPozicF6(z, 0) = -1
                    vPozicF6(z, 1) = -1
                Next

                vNumPozicClosedCages = 0
                vNumPozicCross = 0
                vNumPozicBlockCross = 0
                vNumPozic5Z = 0
                vNumPozicF6 = 0

                ' Must run before the scan, which reads vNumZ, vHalfNumPosInLine and
                ' vNumCombinations1.
                Call fValues1_3D()
                Call fPriv3_M_1_1()

                obj3_1.fLoadShablon33(vpole12)

                ' Tallying comes after the scan, so the pass 0 scan sees an empty
                ' vPozicBlockCross2 and only pass 1 applies the count checks.
                If vPass = 0 Then
                    For vc As Integer = 0 To vNumPozicClosedCages - 1
                        Dim m As Integer = vPozicClosedCages(vc)
                        Dim vFound As Integer = 0

                        ' Rows stay distinct because a position is appended only when no row
                        ' matched. Example: closed cages 40, 55, 40 give rows (40, 2) and (55, 1).
                        For z2 As Integer = 0 To vNumPozicBlockCross2 - 1
                            If m = vPozicBlockCross2(z2, 0) Then
                                vPozicBlockCross2(z2, 1) += 1
                                vFound = 1
                            End If
                        Next
                        If vFound = 0 Then
                            vPozicBlockCross2(vNumPozicBlockCross2, 0) = m
                            vPozicBlockCross2(vNumPozicBlockCross2, 1) = 1
                            vNumPozicBlockCross2 += 1
                        End If
                    Next
                End If

                obj5.fPriv5_Main()

                obj7.fPriv6_Main(vpole12, 1)
                obj6.fPriv4_Main(vpole12)
            Next

            ' Runs once more after both passes, with mode 2.
            obj7.fPriv6_Main(vpole12, 2)


            ' Marks each closed cage "R" on the caller's board, skipping positions outside it.
            ' fClearClosedCages removes these marks on the next call.
            For z2 = 0 To vNumPozicClosedCages - 1
                vvL = vPozicClosedCages(z2)
                f.fRez_N(vSizePole2_2, vvL)

                ' f.fRez_N is called first, so a position below 0 or past the last cell is skipped
                ' only when writing.
                If vvL >= vSizePole2_2 ^ 2 Or vvL < 0 Then
                Else
                    vpole(f.j, f.i) = "R"
                End If

            Next
        End If
    End Sub
    ''' <summary>
    ''' Tests the six cells from vvG along vFStep against pattern vData, where each slot matches
    ''' alternative 0 or 1. vvL = vvG + (z - vPosSymbolInLine2) * vFStep, and vPosSymbolInLine2 is
    ''' 0. So z = 0..5 is the window and z = -1 and 6 are the cells just outside it. A full match is
    ''' recorded through fIf3.
    ''' </summary>
    Public Sub fCombination3D(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        vKol = 0

        s = ""
        v1 = -1 : v2 = -1 : v3 = -1 : v4 = -1 : v5 = -1 : v6 = -1
        vFlagClose = 0

        Dim vOdin As Integer = 0
        Dim vCountS, vCountCross, vvL2, vSem As Integer

        If vFStep = 14 And vvG = 95 Then
            v1 = v1
        End If

        For z = -1 To 6
            vFlagZona = 1
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep
            f.fRez_N(vSizePole2_2, vvL)

            ' For a window cell this abandons the window; for an outside cell it only sets vOdin,
            ' which lowers one threshold below.
            If f2.fZonaPole3(vvG, vFStep, z, vSizePole2_2) = True Then
                vFlagZona = 0 : If z >= 0 And z <= 5 Then GoTo ESCAPE_1
                vOdin = 1
            End If

            If vFlagZona = 1 And vvL >= 0 Then

                If f.j >= vSizePole2_2 Or f.i >= vSizePole2_2 Then Continue For


                s = vpole2_2(f.j, f.i)
                If z >= 0 And z <= 5 Then
                    ' A True return aborts the test with vFlagError2 = 1, which stops dShablon3D.
                    If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) = True Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) = True Then
                        vFlagError2 = 1
                        Exit Sub

                    End If

                    If s = vWorkChar Or s = vWorkChar2 Then

                        ' vKol counts matched slots; six means every window cell matched.
                        If vWorkChar = "." Or vWorkChar = "+" Or vWorkChar = "0" Then vKol += 1


                        If (z = 0 Or z = 5) And vWorkChar = "." Then
                            If z = 0 Then v3 = vvL
                            If z = 5 Then v4 = vvL
                        End If

                        ' Inner slots 1..4 give v1 (the "." slot whose alternative is "B"), v2 (a
                        ' "." slot with Chr(0) as alternative) and v5, v6 (the first two "+"
                        ' slots).
                        If z > 0 And z < 5 Then
                            If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL
                            If vWorkChar = "." And vWorkChar2 = Chr(0) Then v2 = vvL
                            If vWorkChar = "+" And vWorkChar2 = Chr(0) Then
                                If v5 = -1 Then
                                    v5 = vvL
                                ElseIf v6 = -1 Then
                                    v6 = vvL
                                Else
                                End If
                            End If
                        End If
                    End If

                    ' Only true at z = 0, so a mismatching first cell abandons the window; later
                    ' mismatches just keep vKol below 6.
                    If vKol = 0 Then GoTo ESCAPE_1

                Else
                    ' An outside cell holding Igrok2 marks the window closed.
                    If s = Igrok2 Then vFlagClose = 1

                End If


            End If
        Next

ESCAPE_1:

        ' Checks run in order: a v1 count of 13 or more leaves the window open and skips the rest.
        ' Otherwise v2 being listed in vPozicCross2 closes it. Otherwise v2's count decides.
        If vKol = 6 And v1 >= 0 And v2 >= 0 And vFlagClose = 0 Then

            vCountS = 0

            For zz As Integer = 0 To vNumPozicBlockCross2 - 1
                If vPozicBlockCross2(zz, 0) = v1 And vPozicBlockCross2(zz, 1) >= 13 Then
                    vFlagClose = 0
                    vCountS = 1
                    Exit For
                End If
            Next

            If vCountS = 1 Then GoTo ESCAPE_2


            vCountCross = 0
            For zz As Integer = 0 To vNumPozicCross2 - 1
                vvL2 = vPozicCross2(zz)

                If vvL2 = v2 Then
                    vCountCross = 1
                    vFlagClose = 1
                    Exit For
                End If

            Next

            If vCountCross = 1 Then GoTo ESCAPE_2

            vSem = 0

            For zz As Integer = 0 To vNumPozicBlockCross2 - 1
                ' Both vOdin branches test the same count, so vSem = 1 exactly when v1 occurred
                ' twice.
                If vPozicBlockCross2(zz, 0) = v1 And _
         (vOdin = 0 And vPozicBlockCross2(zz, 1) = 2 Or vOdin = 1 And vPozicBlockCross2(zz, 1) = 2) Then vSem = 1 : Exit For
            Next

            For zz As Integer = 0 To vNumPozicBlockCross2 - 1
                ' Closed when v2's count is at least 9 with vOdin = 0, exactly 6 with vOdin = 0
                ' and vSem = 1, or at least 6 with vOdin = 1. Example: vOdin = 0, count 6 and vSem
                ' = 0 leaves it open.
                If vPozicBlockCross2(zz, 0) = v2 And _
                      (vOdin = 0 And vPozicBlockCross2(zz, 1) >= 9 And vSem = 0 Or _
                       vOdin = 0 And vPozicBlockCross2(zz, 1) >= 9 And vSem = 1 Or _
                       vOdin = 0 And vPozicBlockCross2(zz, 1) = 6 And vSem = 1 Or _
                       vOdin = 1 And vPozicBlockCross2(zz, 1) >= 6) Then vFlagClose = 1 : Exit For
            Next


ESCAPE_2:
        End If

        ' Recorded even when closed; fIf3 stores vFlagClose, v5 and v6 from this call with v1.
        If vKol = 6 And v1 >= 0 Then Call fIf3(v1)

    End Sub
    Private Sub fValues1_3D()
        vNumZ = 6
        vData1.fInit2(vNumZ)
        vNumPosInLine = vNumZ
        ' CInt(6 / 2) = 3, so the "B" slot test in dShablon3D holds for both vPosB values 0 and 1.
        vHalfNumPosInLine = CInt(vNumPosInLine / 2)
        vNumCastAwayPosFromALine = 2

        vNumCombinations1 = 3
        vPosSymbolInLine = 0
    End Sub
    ''' <summary>
    ''' For each cell, direction and vPosB (0 or 1) builds three patterns. Slots 0 and 5 are "." and
    ''' slot vPosB + 1 is "." or "B". One more "." slot is at vPosP, and simvol fills the rest. With
    ''' vPosB = 0 the three are: ". .|B . + + .", then ". .|B + . + .", then ". .|B + + . .".
    ''' </summary>
    Private Sub dShablon3D(ByVal simvol As Char)
        If vNumPozicCross > BLOCK_SIZE2 Then

        Else
            For vvj = 0 To vSizePole2_2 - 1
                For vvi = 0 To vSizePole2_2 - 1
                    vvG = vvj * vSizePole2_2 + vvi
                    For vPosB = 0 To 1
                        vPosP = 0
                        ' vPosP is reset per vPosB, not per variant, which is what moves the plain
                        ' "." slot right in each variant.
                        For vvk = 0 To vNumCombinations1 - 1
                            vFlagB = 0
                            vFlagP = 0

                            vData1.fClearArray(vNumZ)
                            For vvp = 1 To 4
                                vFlagS = 1
                                If (vPosB < vHalfNumPosInLine - 1) And _
                                          vPosB = vvp - 1 And vFlagB = 0 Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) = True Then Exit Sub
                                    If vData1.fSetSymbol("B", vvp, 1, vFlagError) = True Then Exit Sub

                                    vFlagS = 0 : vFlagB = 1
                                End If

                                If vFlagS = 1 Then
                                    ' Slots up to the previous vPosP and all slots after the new
                                    ' "." take simvol.
                                    If vFlagP = 0 And vPosP >= vvp Or vFlagP = 1 Then
                                        If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) = True Then Exit Sub
                                        vFlagS = 0
                                    End If

                                    If vFlagS = 1 And vFlagP = 0 Then
                                        If vData1.fSetSymbol(".", vvp, 0, vFlagError) = True Then Exit Sub
                                        vPosP = vvp : vFlagS = 0 : vFlagP = 1
                                    End If
                                End If

                            Next

                            If vData1.fSetSymbol(".", 0, 0, vFlagError) = True Then Exit Sub
                            If vData1.fSetSymbol(".", 5, 0, vFlagError) = True Then Exit Sub

                            Call fCombination3D(vData1, vPosSymbolInLine, vFlag)

                            ' Stops the whole scan once fCombination3D reports an error through
                            ' vFlag.
                            If vFlag > 0 Then Exit Sub
                        Next
                    Next
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Appends one row while vNumPozicCross is at most BLOCK_SIZE2, the last index of vPozicCross;
    ''' once full, rows are dropped.
    ''' </summary>
    Private Function fIf3(ByVal k As Integer) As Integer
        If vNumPozicCross > BLOCK_SIZE2 Then
        Else
            vPozicCross(vNumPozicCross, 0) = k
            vPozicCross(vNumPozicCross, 1) = vFlagClose

            vPozicCross(vNumPozicCross, 2) = v5
            vPozicCross(vNumPozicCross, 3) = v6


            vNumPozicCross += 1
        End If
    End Function
    ''' <summary>
    ''' Appends k to vPozicBlockCross under the same BLOCK_SIZE2 limit as fIf3.
    ''' </summary>
    Private Function fIf3Close(ByVal k As Integer) As Integer

        If vNumPozicBlockCross > BLOCK_SIZE2 Then
        Else
            vPozicBlockCross(vNumPozicBlockCross) = k

            vNumPozicBlockCross += 1
        End If
    End Function
    ''' <summary>
    ''' Runs dShablon3D for all eight neighbour steps; on a 15-wide board these are -16, -15, -14,
    ''' -1, 1, 14, 15 and 16 cells.
    ''' </summary>
    Private Sub fPriv3_M_1_1()
        For vj = -1 To 1
            For vi = -1 To 1
                If (vj = 0 And vi = 0) Then
                Else
                    vFStep = (vSizePole2_2 * vj + vi)
                    Call dShablon3D("+")
                End If
            Next
        Next
    End Sub
End Class
