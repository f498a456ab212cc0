''' <summary>
''' Scans the board in myGlobalData.vpole2 for fixed line patterns of one player's symbol mixed with
''' "." or "B" cells, and appends the cells of each match to shared position tables in myGlobalData.
''' fPrivF6_Main is the entry point: it zeroes the four table counters, then runs four pattern
''' families in a fixed order. Each family has a direction driver that tries the eight neighbour
''' steps and a shablon routine that treats every board cell as a line start. Two families build
''' candidate six-cell masks in myGlobalData.vData1 and test each mask with a combination routine,
''' so the matching fValues routine must run first. All cursors, loop counters and match results
''' live in myGlobalData, not in locals.
''' </summary>
Public Class myPrivF6
    ''' <summary>
    ''' Receives the error flag from the combination routines; any positive value stops the current
    ''' mask scan at once.
    ''' </summary>
    Public vFlag As Integer
    ''' <summary>
    ''' Passed by reference to fSetSymbol while masks are built; a True result from that call, not
    ''' this value, is what aborts the scan. The combination routines reset it to 0 on entry.
    ''' </summary>
    Private vFlagError As Integer
    ''' <summary>
    ''' Counters are zeroed before any scan, so each call rebuilds the four tables from scratch; old
    ''' rows are not cleared, only overwritten up to the new counts.
    ''' </summary>
    Public Sub fPrivF6_Main()
        myGlobalData.vNumPozicProtivnik41 = 0
        myGlobalData.vNumPozicIgrok41 = 0

        myGlobalData.vNumPozicProtivnik48 = 0
        myGlobalData.vNumPozicIgrok48 = 0

        myGlobalData.vNumPozicProtivnik49 = 0
        myGlobalData.vNumPozicIgrok49 = 0

        myGlobalData.vNumPozicProtivnik51 = 0
        myGlobalData.vNumPozicIgrok51 = 0

        ' Each family runs only for a player whose symbol equals "+", so the simvol handed down to
        ' every scan below is "+". This matters because the combination routines count matches
        ' only for ".", "+" or "0".
        If (myGlobalData.Protivnik = "+") Then Call fPriv5_M_1()
        If (myGlobalData.Igrok = "+") Then Call fPriv5_M_2()

        ' Must come before the F6 scans: it sizes vData1 for six cells, sets four masks per blank
        ' position, and anchors the line at offset 0.
        Call fValues1_F6()

        If (myGlobalData.Protivnik = "+") Then Call fPrivF6_M_1()
        If (myGlobalData.Igrok = "+") Then Call fPrivF6_M_2()

        ' Sets the same values again before the second mask family; they are identical to those of
        ' fValues1_F6.
        Call fValues1_2F6()

        If (myGlobalData.Protivnik = "+") Then Call fPriv2F6_M_1()
        If (myGlobalData.Igrok = "+") Then Call fPriv2F6_M_2()

        ' The gap-in-six scan runs last and reads its board width from myGlobal2.vSizePole2_2
        ' rather than vSizePole2.
        If (myGlobalData.Protivnik = "+") Then Call fPriv6_M_Z_1()
        If (myGlobalData.Igrok = "+") Then Call fPriv6_M_Z_2()
    End Sub

    ''' <summary>
    ''' For every cell vvG it tests two six-cell windows along vFStep. In both, vvG is the only cell
    ''' that is not simvol and must be "." or "B": in the first pass vvG sits at window position 2,
    ''' in the second at position 1. The cells just before and after the window are kept in v6 and
    ''' v7. A full match (vKol = 6) is passed to fCheck_5Z and recorded through fIf6Z only when that
    ''' check returns False.
    ''' </summary>
    Private Sub fShablon6Z(ByVal simvol As Char, ByVal n As Integer)
        ' The row and column loop variables are shared fields in myGlobalData, so a callee that
        ' writes vvj or vvi would change this loop's iteration.
        For myGlobalData.vvj = 0 To myGlobal2.vSizePole2_2 - 1
            For myGlobalData.vvi = 0 To myGlobal2.vSizePole2_2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobal2.vSizePole2_2 + myGlobalData.vvi

                myGlobalData.v1 = -1
                myGlobalData.v2 = -1
                myGlobalData.v3 = -1
                myGlobalData.v4 = -1
                myGlobalData.v5 = -1
                myGlobalData.v6 = -1
                myGlobalData.v7 = -1

                myGlobalData.vKol = 0
                myGlobalData.vFlagZona = 1

                myGlobalData.z = -1
                Do
                    myGlobalData.vFlagZona = 1
                    ' In pass one z runs from -1 to 6 and vvL = vvG + (z - 2) * vFStep. With
                    ' vFStep = 1 the window covers vvG-2 to vvG+3, and z = -1 and z = 6 are the
                    ' outer neighbours vvG-3 and vvG+4.
                    myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - 2) * myGlobalData.vFStep

                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)

                    ' An out-of-zone cell inside the window (z 0 to 5) ends the pass with vKol
                    ' below 6, so there is no match. For an outer neighbour it only clears
                    ' vFlagZona, so v6 or v7 stays -1.
                    If (myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5) = True) Then
                        myGlobalData.vFlagZona = 0
                        If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then Exit Do
                    End If

                    If (myGlobalData.z = -1 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then myGlobalData.v6 = myGlobalData.vvL
                    If (myGlobalData.z = 6 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then myGlobalData.v7 = myGlobalData.vvL

                    If (myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then
                        myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)
                        If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then
                            ' Required layout for this pass: simvol at positions 0, 1, 3, 4 and 5,
                            ' and "." or "B" at position 2, which is vvG itself. For example "+ +
                            ' . + + +" gives vKol = 6, with v1..v5 holding the five simvol cells.
                            If (myGlobalData.z = 0 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v1 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 1 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v2 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 2 And (myGlobalData.s = "." Or myGlobalData.s = "B")) Then
                                myGlobalData.vKol += 1
                            End If

                            If (myGlobalData.z = 3 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v3 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 4 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v4 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 5 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v5 = myGlobalData.vvL
                            End If

                            ' vKol never decreases, so this only fires when position 0 fails to
                            ' match, and it skips the remaining cells.
                            If (myGlobalData.vKol = 0) Then Exit Do
                        End If
                    End If

                    myGlobalData.z += 1
                Loop While myGlobalData.z <= 6
                ' vKol reaches 6 only when all six window cells matched, which also means none of
                ' them had a negative index.
                If (myGlobalData.vKol = 6 And myGlobalData.vvG >= 0) Then
                    If (myGlobalData.f2.fCheck_5Z(myGlobalData.vvG, n, myGlobalData.v1, myGlobalData.v2, myGlobalData.v3, myGlobalData.v4, myGlobalData.v5) = False) Then
                        Call fIf6Z(myGlobalData.vvG, n)
                    End If
                End If

                ' Same reset as before pass one, so pass two cannot inherit v1..v7 or vKol from
                ' pass one.
                myGlobalData.v1 = -1
                myGlobalData.v2 = -1
                myGlobalData.v3 = -1
                myGlobalData.v4 = -1
                myGlobalData.v5 = -1
                myGlobalData.v6 = -1
                myGlobalData.v7 = -1

                myGlobalData.vKol = 0
                myGlobalData.vFlagZona = 1

                myGlobalData.z = -1
                Do
                    myGlobalData.vFlagZona = 1
                    ' Pass two shifts the window by one cell: vvL = vvG + (z - 1) * vFStep puts
                    ' vvG at position 1. For example "+ . + + + +" covers vvG-1 to vvG+4 when
                    ' vFStep = 1.
                    myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - 1) * myGlobalData.vFStep

                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)

                    If (myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5) = True) Then
                        myGlobalData.vFlagZona = 0
                        If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then Exit Do
                    End If

                    If (myGlobalData.z = -1 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then myGlobalData.v6 = myGlobalData.vvL
                    If (myGlobalData.z = 6 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then myGlobalData.v7 = myGlobalData.vvL

                    If (myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then
                        myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)
                        If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then
                            If (myGlobalData.z = 0 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v1 = myGlobalData.vvL
                            End If

                            ' Position 1 is the gap here; the other five positions, including 2,
                            ' must hold simvol.
                            If (myGlobalData.z = 1 And (myGlobalData.s = "." Or myGlobalData.s = "B")) Then
                                myGlobalData.vKol += 1
                            End If

                            If (myGlobalData.z = 2 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v2 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 3 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v3 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 4 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v4 = myGlobalData.vvL
                            End If

                            If (myGlobalData.z = 5 And myGlobalData.s = simvol) Then
                                myGlobalData.vKol += 1
                                myGlobalData.v5 = myGlobalData.vvL
                            End If

                            If (myGlobalData.vKol = 0) Then Exit Do
                        End If
                    End If

                    myGlobalData.z += 1
                Loop While myGlobalData.z <= 6
                If (myGlobalData.vKol = 6 And myGlobalData.vvG >= 0) Then
                    If (myGlobalData.f2.fCheck_5Z(myGlobalData.vvG, n, myGlobalData.v1, myGlobalData.v2, myGlobalData.v3, myGlobalData.v4, myGlobalData.v5) = False) Then
                        Call fIf6Z(myGlobalData.vvG, n)
                    End If
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Prepares vData1 for six-cell masks, sets four masks per blank position, and sets a zero
    ''' offset so mask position 0 lands on the cell being scanned.
    ''' </summary>
    Private Sub fValues1_F6()
        myGlobalData.vNumZ = 6
        myGlobalData.vData1.fInit2(myGlobalData.vNumZ)

        myGlobalData.vNumCombinations1 = 4

        myGlobalData.vPosSymbolInLine = 0
    End Sub

    ''' <summary>
    ''' Compares the mask in vData with the six board cells starting at vvG along vFStep, shifted
    ''' back by vPosSymbolInLine2 cells, and also looks one cell beyond each end. A match needs
    ''' every cell to equal one of the two mask slots at its position. The cell whose mask is "."
    ''' with "B" goes to v1, the cell whose mask is "." with Chr(0) goes to v2, and the outer
    ''' neighbours go to v3 and v4. A failed fGetSymbol sets vFlagError2 to 1 and returns without
    ''' recording anything.
    ''' </summary>
    Public Sub fCombinationF6(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        ' This resets the class field, not the vFlagError2 argument, which keeps whatever value
        ' the caller passed in.
        vFlagError = 0
        myGlobalData.vKol = 0
        myGlobalData.s = Chr(0)

        myGlobalData.v1 = -1
        myGlobalData.v2 = -1

        myGlobalData.v3 = -1
        myGlobalData.v4 = -1

        myGlobalData.z = -1
        Do
            myGlobalData.vFlagZona = 1
            myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - vPosSymbolInLine2) * myGlobalData.vFStep

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)

            If (myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5) = True) Then
                myGlobalData.vFlagZona = 0
                If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then Exit Do
            End If

            ' Outer neighbours are stored only when they are inside the zone and non-negative.
            ' Otherwise v3 or v4 stays -1 and is still written to the table.
            If (myGlobalData.z = -1 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then myGlobalData.v3 = myGlobalData.vvL
            If (myGlobalData.z = 6 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then myGlobalData.v4 = myGlobalData.vvL

            If (myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0) Then
                myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)

                If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then
                    ' Slot 0 holds the main mask symbol and slot 1 the alternative, so a mask cell
                    ' "." with "B" accepts either character on the board.
                    If (vData.fGetSymbol(myGlobalData.vWorkChar, myGlobalData.z, 0, vFlagError2) = True Or vData.fGetSymbol(myGlobalData.vWorkChar2, myGlobalData.z, 1, vFlagError2) = True) Then
                        vFlagError2 = 1
                        Exit Sub
                    End If

                    If (myGlobalData.s = myGlobalData.vWorkChar Or myGlobalData.s = myGlobalData.vWorkChar2) Then

                        ' A board match is counted only when the main mask symbol is ".", "+" or
                        ' "0". With simvol "+", every cell of the masks built by fShablonF6 can
                        ' count.
                        If (myGlobalData.vWorkChar = "." Or myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") Then
                            myGlobalData.vKol += 1
                        End If

                        If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then
                            ' In the masks from fShablonF6, exactly one position has "." with "B"
                            ' and one has "." alone, so a full match sets both v1 and v2 once.
                            If (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B") Then myGlobalData.v1 = myGlobalData.vvL
                            If (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Chr(0)) Then myGlobalData.v2 = myGlobalData.vvL
                        End If

                    End If

                    If (myGlobalData.vKol = 0) Then Exit Do

                End If
            End If

            myGlobalData.z += 1
        Loop While myGlobalData.z <= 6

        ' Needs all six cells matched and both blank cells found. For mask vPosB = 1 and vPosP =
        ' 3, a board window "+ . + . + +" matches, with v1 at the second cell and v2 at the
        ' fourth.
        If (myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 And myGlobalData.v2 >= 0) Then
            Call fIfF6(n)
        End If

    End Sub

    ''' <summary>
    ''' For every cell, and for vPosB = 1 to 4, it builds masks with "." or "B" at vPosB, a plain
    ''' "." at one other position vPosP between 1 and 4, and simvol at the remaining four positions,
    ''' including both ends. Each mask is checked with fCombinationF6 at the current cell. A
    ''' positive vFlag or a failed fSetSymbol abandons the whole scan.
    ''' </summary>
    Private Sub fShablonF6(ByVal simvol As Char, ByVal n As Integer)
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi

                myGlobalData.vFlagB = 0
                myGlobalData.vPosB = 0

                myGlobalData.vFlagS = 0
                myGlobalData.vPosS = 0

                myGlobalData.vFlagP = 0
                myGlobalData.vPosP = 0

                ' Walking vPosB = 1: vvk 0 hits vPosP = 1, which equals vPosB, so it is skipped
                ' and vPosP becomes 2; vvk 1, 2 and 3 then build masks with vPosP = 2, 3 and 4.
                ' Every vPosB thus yields three masks, which makes twelve per cell and direction.
                For myGlobalData.vPosB = 1 To 4
                    myGlobalData.vPosP = 1
                    myGlobalData.vFlagP = 0
                    For myGlobalData.vvk = 0 To myGlobalData.vNumCombinations1 - 1 'для каждого варианта комбинаций
                        ' vFlagP = 1 means the previous pass put the plain "." at vPosP, so vPosP
                        ' advances to the next position before this mask is built. This line only
                        ' advances it from 1, 2 or 3.
                        If (myGlobalData.vFlagP = 1 And (myGlobalData.vPosP = 1 Or myGlobalData.vPosP = 2 Or myGlobalData.vPosP = 3)) Then myGlobalData.vPosP += 1

                        myGlobalData.vFlagP = 0
                        myGlobalData.vFlagB = 0
                        ' The two blanks may not share a position, so this pass builds no mask and
                        ' just moves vPosP on.
                        If (myGlobalData.vPosB = myGlobalData.vPosP) Then
                            myGlobalData.vFlagP = 0
                            myGlobalData.vPosP += 1
                        Else
                            ' Cleared so that no symbol from the previous mask, such as a leftover
                            ' "B" in slot 1, carries into this one.
                            myGlobalData.vData1.fClearArray(myGlobalData.vNumZ)
                            'заполняем данные
                            For myGlobalData.vvp = 0 To 5
                                myGlobalData.vFlagS = 1
                                If (myGlobalData.vPosB = myGlobalData.vvp And myGlobalData.vFlagB = 0) Then
                                    If (myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, Me.vFlagError)) Then Exit Sub
                                    If (myGlobalData.vData1.fSetSymbol("B", myGlobalData.vvp, 1, Me.vFlagError)) Then Exit Sub
                                    myGlobalData.vFlagS = 0
                                    myGlobalData.vFlagB = 1
                                End If

                                If (myGlobalData.vFlagS = 1) Then
                                    If (myGlobalData.vFlagP = 0 And myGlobalData.vvp = myGlobalData.vPosP) Then
                                        If (myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, Me.vFlagError)) Then Exit Sub
                                        myGlobalData.vFlagP = 1
                                        myGlobalData.vPosP = myGlobalData.vvp
                                        myGlobalData.vFlagS = 0
                                    End If

                                    If (myGlobalData.vFlagS = 1) Then
                                        If (myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, Me.vFlagError)) Then Exit Sub
                                        myGlobalData.vFlagS = 0
                                    End If

                                End If

                            Next

                            ' Uses the global vData1 and vPosSymbolInLine set by fValues1_F6;
                            ' vFlag receives the combination routine's error flag.
                            Call fCombinationF6(myGlobalData.vData1, myGlobalData.vPosSymbolInLine, n, vFlag)
                            If (vFlag > 0) Then Exit Sub
                        End If

                    Next
                Next

            Next
        Next
    End Sub

    ''' <summary>
    ''' Same settings as fValues1_F6: a six-cell vData1, four masks per blank position and a zero
    ''' offset, used here for the fShablon2F6 family.
    ''' </summary>
    Private Sub fValues1_2F6()
        myGlobalData.vNumZ = 6
        myGlobalData.vData1.fInit2(myGlobalData.vNumZ)

        myGlobalData.vNumCombinations1 = 4

        myGlobalData.vPosSymbolInLine = 0
    End Sub

    ''' <summary>
    ''' Tests a mask over exactly six cells, z = 0 to 5, with no outer neighbours and no check for a
    ''' non-negative index. The "." with "B" cell goes to v1, and the first and second plain "."
    ''' cells go to v2 and v3 in the order they are met along the line. An out-of-zone cell ends the
    ''' test without a match; a failed fGetSymbol sets vFlagError2 to 1 and returns.
    ''' </summary>
    Public Sub fCombination2F6(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        myGlobalData.vKol = 0
        myGlobalData.s = Chr(0)

        myGlobalData.v1 = -1
        myGlobalData.v2 = -1
        myGlobalData.v3 = -1

        myGlobalData.z = 0
        Do
            myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - vPosSymbolInLine2) * myGlobalData.vFStep

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)

            If (myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5) = True) Then Exit Do

            myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)

            If (vData.fGetSymbol(myGlobalData.vWorkChar, myGlobalData.z, 0, vFlagError2) = True Or vData.fGetSymbol(myGlobalData.vWorkChar2, myGlobalData.z, 1, vFlagError2) = True) Then
                vFlagError2 = 1
                Exit Sub
            End If

            If (myGlobalData.s = myGlobalData.vWorkChar Or myGlobalData.s = myGlobalData.vWorkChar2) Then

                If (myGlobalData.vWorkChar = "." Or myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") Then
                    myGlobalData.vKol += 1
                End If

                If (myGlobalData.z >= 0 And myGlobalData.z <= 5) Then
                    If (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B") Then myGlobalData.v1 = myGlobalData.vvL
                    ' Masks from fShablon2F6 have two plain "." cells, so a full match fills both
                    ' v2 and v3; a third such cell would be ignored.
                    If (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Chr(0)) Then
                        If (myGlobalData.v2 = -1) Then
                            myGlobalData.v2 = myGlobalData.vvL
                        ElseIf (myGlobalData.v3 = -1) Then
                            myGlobalData.v3 = myGlobalData.vvL
                        Else
                        End If
                    End If

                End If
            End If

            ' Runs on every step, but because vKol only grows it can stop the test only when
            ' position 0 fails.
            If (myGlobalData.vKol = 0) Then Exit Do

            myGlobalData.z += 1
        Loop While myGlobalData.z <= 5

        ' Example: the mask "+ ./B + . . +" (vPosB = 1, vPosP = 2) matched by the board "+ B + . .
        ' +" records v1 at position 1, and v2 and v3 at positions 3 and 4, through fIf2F6.
        If (myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 And myGlobalData.v2 >= 0) Then
            Call fIf2F6(n)
        End If

    End Sub

    ''' <summary>
    ''' Walks the same vPosB and vPosP sequence as fShablonF6 but fills masks the other way round.
    ''' It puts simvol at both ends and at vPosP, "." or "B" at vPosB, and plain "." at the two
    ''' other inner positions. Each mask goes to fCombination2F6 at the current cell.
    ''' </summary>
    Private Sub fShablon2F6(ByVal simvol As Char, ByVal n As Integer)
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi

                myGlobalData.vFlagB = 0
                myGlobalData.vPosB = 0

                myGlobalData.vFlagS = 0
                myGlobalData.vPosS = 0

                myGlobalData.vFlagP = 0
                myGlobalData.vPosP = 0

                myGlobalData.vFlagP2 = 0
                myGlobalData.vPosP2 = 0

                For myGlobalData.vPosB = 1 To 4
                    myGlobalData.vPosP = 1
                    myGlobalData.vFlagP = 0
                    For myGlobalData.vvk = 0 To myGlobalData.vNumCombinations1 - 1 'для каждого варианта комбинаций
                        If (myGlobalData.vFlagP = 1 And (myGlobalData.vPosP = 1 Or myGlobalData.vPosP = 2 Or myGlobalData.vPosP = 3)) Then myGlobalData.vPosP += 1

                        myGlobalData.vFlagP = 0
                        myGlobalData.vFlagB = 0
                        If (myGlobalData.vPosB = myGlobalData.vPosP) Then
                            myGlobalData.vFlagP = 0
                            myGlobalData.vPosP += 1
                        Else
                            myGlobalData.vData1.fClearArray(myGlobalData.vNumZ)
                            'заполняем данные
                            For myGlobalData.vvp = 0 To 5
                                myGlobalData.vFlagS = 1
                                If (myGlobalData.vPosB = myGlobalData.vvp And myGlobalData.vFlagB = 0) Then
                                    If (myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, Me.vFlagError)) Then Exit Sub
                                    If (myGlobalData.vData1.fSetSymbol("B", myGlobalData.vvp, 1, Me.vFlagError)) Then Exit Sub
                                    myGlobalData.vFlagS = 0
                                    myGlobalData.vFlagB = 1
                                End If

                                If (myGlobalData.vFlagS = 1) Then
                                    ' VB evaluates And before Or, so this reads (vFlagP = 0 And
                                    ' vvp = vPosP) Or vvp = 0 Or vvp = 5. Both ends always get
                                    ' simvol, and only an inner simvol updates vFlagP and vPosP.
                                    If (myGlobalData.vFlagP = 0 And myGlobalData.vvp = myGlobalData.vPosP Or myGlobalData.vvp = 0 Or myGlobalData.vvp = 5) Then
                                        If (myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, Me.vFlagError)) Then Exit Sub
                                        If (myGlobalData.vvp <> 0 And myGlobalData.vvp <> 5) Then
                                            myGlobalData.vFlagP = 1
                                            myGlobalData.vPosP = myGlobalData.vvp
                                        End If
                                        myGlobalData.vFlagS = 0

                                    End If

                                    If (myGlobalData.vFlagS = 1) Then
                                        If (myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, Me.vFlagError)) Then Exit Sub
                                        myGlobalData.vFlagS = 0
                                    End If

                                End If

                            Next

                            ' Shares vFlag with the F6 family; a positive value ends this scan for
                            ' the current direction.
                            Call fCombination2F6(myGlobalData.vData1, myGlobalData.vPosSymbolInLine, n, vFlag)
                            If (vFlag > 0) Then Exit Sub
                        End If

                    Next
                Next

            Next
        Next
    End Sub

    ''' <summary>
    ''' Appends v1 to v4 from fCombinationF6 as one row of the 41 table for n = 1 (Protivnik) or n =
    ''' 2 (Igrok); any other n records nothing.
    ''' </summary>
    Private Sub fIfF6(ByVal n As Integer)
        ' The guard checks both counters whatever n is, so a full table for one value of n also
        ' blocks additions for the other.
        If (myGlobalData.vNumPozicProtivnik41 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (myGlobalData.vNumPozicIgrok41 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (n = 1) Then
            myGlobalData.vPozicProtivnik41(myGlobalData.vNumPozicProtivnik41, 0) = myGlobalData.v1
            myGlobalData.vPozicProtivnik41(myGlobalData.vNumPozicProtivnik41, 1) = myGlobalData.v2
            myGlobalData.vPozicProtivnik41(myGlobalData.vNumPozicProtivnik41, 2) = myGlobalData.v3
            myGlobalData.vPozicProtivnik41(myGlobalData.vNumPozicProtivnik41, 3) = myGlobalData.v4
            myGlobalData.vNumPozicProtivnik41 += 1
        End If

        If (n = 2) Then
            myGlobalData.vPozicIgrok41(myGlobalData.vNumPozicIgrok41, 0) = myGlobalData.v1
            myGlobalData.vPozicIgrok41(myGlobalData.vNumPozicIgrok41, 1) = myGlobalData.v2
            myGlobalData.vPozicIgrok41(myGlobalData.vNumPozicIgrok41, 2) = myGlobalData.v3
            myGlobalData.vPozicIgrok41(myGlobalData.vNumPozicIgrok41, 3) = myGlobalData.v4
            myGlobalData.vNumPozicIgrok41 += 1
        End If
    End Sub

    ''' <summary>
    ''' Appends v1, v2 and v3 from fCombination2F6 as a row of the 51 table for n, with the same
    ''' two-counter guard as fIfF6.
    ''' </summary>
    Private Sub fIf2F6(ByVal n As Integer)
        If (myGlobalData.vNumPozicProtivnik51 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (myGlobalData.vNumPozicIgrok51 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (n = 1) Then
            myGlobalData.vPozicProtivnik51(myGlobalData.vNumPozicProtivnik51, 0) = myGlobalData.v1
            myGlobalData.vPozicProtivnik51(myGlobalData.vNumPozicProtivnik51, 1) = myGlobalData.v2
            myGlobalData.vPozicProtivnik51(myGlobalData.vNumPozicProtivnik51, 2) = myGlobalData.v3
            myGlobalData.vNumPozicProtivnik51 += 1
        End If
        If (n = 2) Then
            myGlobalData.vPozicIgrok51(myGlobalData.vNumPozicIgrok51, 0) = myGlobalData.v1
            myGlobalData.vPozicIgrok51(myGlobalData.vNumPozicIgrok51, 1) = myGlobalData.v2
            myGlobalData.vPozicIgrok51(myGlobalData.vNumPozicIgrok51, 2) = myGlobalData.v3
            myGlobalData.vNumPozicIgrok51 += 1
        End If
    End Sub

    ''' <summary>
    ''' Appends the gap cell k and the outer neighbours v6 and v7 to the 48 table for n; columns 1
    ''' to 5 of the row are not written here.
    ''' </summary>
    Private Sub fIf6Z(ByVal k As Integer, ByVal n As Integer)
        If (myGlobalData.vNumPozicProtivnik48 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (myGlobalData.vNumPozicIgrok48 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (n = 1) Then
            myGlobalData.vPozicProtivnik48(myGlobalData.vNumPozicProtivnik48, 0) = k
            myGlobalData.vPozicProtivnik48(myGlobalData.vNumPozicProtivnik48, 6) = myGlobalData.v6
            myGlobalData.vPozicProtivnik48(myGlobalData.vNumPozicProtivnik48, 7) = myGlobalData.v7

            myGlobalData.vNumPozicProtivnik48 += 1
        End If
        If (n = 2) Then
            myGlobalData.vPozicIgrok48(myGlobalData.vNumPozicIgrok48, 0) = k
            myGlobalData.vPozicIgrok48(myGlobalData.vNumPozicIgrok48, 6) = myGlobalData.v6
            myGlobalData.vPozicIgrok48(myGlobalData.vNumPozicIgrok48, 7) = myGlobalData.v7

            myGlobalData.vNumPozicIgrok48 += 1
        End If
    End Sub

    ''' <summary>
    ''' Takes n first and the cell k second, the reverse of fIf6Z. It stores the "." or "B" cell in
    ''' column 0 and the four simvol cells v2..v5 in columns 1 to 4 of the 49 table.
    ''' </summary>
    Private Sub fIf5(ByVal n As Integer, ByVal k As Integer)
        If (myGlobalData.vNumPozicProtivnik49 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (myGlobalData.vNumPozicIgrok49 > myGlobalData.BLOCK_SIZE) Then Exit Sub
        If (n = 1) Then
            myGlobalData.vPozicProtivnik49(myGlobalData.vNumPozicProtivnik49, 0) = k
            myGlobalData.vPozicProtivnik49(myGlobalData.vNumPozicProtivnik49, 1) = myGlobalData.v2
            myGlobalData.vPozicProtivnik49(myGlobalData.vNumPozicProtivnik49, 2) = myGlobalData.v3
            myGlobalData.vPozicProtivnik49(myGlobalData.vNumPozicProtivnik49, 3) = myGlobalData.v4
            myGlobalData.vPozicProtivnik49(myGlobalData.vNumPozicProtivnik49, 4) = myGlobalData.v5
            myGlobalData.vNumPozicProtivnik49 += 1
        End If
        If (n = 2) Then
            myGlobalData.vPozicIgrok49(myGlobalData.vNumPozicIgrok49, 0) = k
            myGlobalData.vPozicIgrok49(myGlobalData.vNumPozicIgrok49, 1) = myGlobalData.v2
            myGlobalData.vPozicIgrok49(myGlobalData.vNumPozicIgrok49, 2) = myGlobalData.v3
            myGlobalData.vPozicIgrok49(myGlobalData.vNumPozicIgrok49, 3) = myGlobalData.v4
            myGlobalData.vPozicIgrok49(myGlobalData.vNumPozicIgrok49, 4) = myGlobalData.v5
            myGlobalData.vNumPozicIgrok49 += 1
        End If
    End Sub

    ''' <summary>
    ''' Tries all eight directions with n = 1, using vFStep = width * vj + vi; with a width of 10,
    ''' vj = -1 and vi = 1 give a step of -9. The (0, 0) pair is skipped because a zero step would
    ''' never move.
    ''' </summary>
    Private Sub fPriv6_M_Z_1()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    ' Width comes from myGlobal2.vSizePole2_2 here, the same board size used
                    ' inside fShablon6Z.
                    myGlobalData.vFStep = myGlobal2.vSizePole2_2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablon6Z(myGlobalData.Protivnik, 1)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same direction sweep as fPriv6_M_Z_1, passing Igrok and n = 2.
    ''' </summary>
    Private Sub fPriv6_M_Z_2()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    myGlobalData.vFStep = myGlobal2.vSizePole2_2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablon6Z(myGlobalData.Igrok, 2)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Eight-direction driver for fShablonF6 with n = 1; it relies on fValues1_F6 having run first.
    ''' </summary>
    Private Sub fPrivF6_M_1()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    ' Here and in the remaining drivers the step uses myGlobalData.vSizePole2, the
                    ' same width the shablon routines use to form vvG.
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablonF6(myGlobalData.Protivnik, 1)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counterpart of fPrivF6_M_1 for Igrok with n = 2.
    ''' </summary>
    Private Sub fPrivF6_M_2()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablonF6(myGlobalData.Igrok, 2)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Eight-direction driver for fShablon2F6 with n = 1, run after fValues1_2F6.
    ''' </summary>
    Private Sub fPriv2F6_M_1()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablon2F6(myGlobalData.Protivnik, 1)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counterpart of fPriv2F6_M_1 for Igrok with n = 2.
    ''' </summary>
    Private Sub fPriv2F6_M_2()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablon2F6(myGlobalData.Igrok, 2)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' For every cell vvG it reads five cells vvG + z * vFStep, z = 0 to 4, and looks for exactly
    ''' one "." or "B" among four simvol cells. The first "." or "B" goes to v1, and the simvol
    ''' cells fill v2 to v5 in line order. A match is recorded through fIf5 only when
    ''' fCourseIsResolved_2 accepts v1 for n.
    ''' </summary>
    Private Sub fShablon5(ByVal simvol As Char, ByVal n As Integer)
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi

                myGlobalData.v1 = -1
                myGlobalData.v2 = -1
                myGlobalData.v3 = -1
                myGlobalData.v4 = -1
                myGlobalData.v5 = -1
                myGlobalData.s = Chr(0)

                myGlobalData.vKol = 0
                myGlobalData.v1 = -1

                myGlobalData.z = 0
                Do
                    myGlobalData.vvL = myGlobalData.vvG + myGlobalData.z * myGlobalData.vFStep

                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)

                    ' An out-of-zone cell ends the window early, leaving vKol below 5.
                    If (myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 4) = True) Then Exit Do

                    myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)

                    ' Only the first "." or "B" is counted, so a window with two of them stops at
                    ' vKol = 4 and is not a match.
                    If ((myGlobalData.s = "." Or myGlobalData.s = "B") And myGlobalData.v1 = -1) Then
                        myGlobalData.v1 = myGlobalData.vvL
                        myGlobalData.vKol += 1
                    End If

                    ' Any other character adds nothing to vKol and so rules the window out.
                    If (myGlobalData.s = simvol) Then
                        myGlobalData.vKol += 1
                        If (myGlobalData.v2 = -1) Then
                            myGlobalData.v2 = myGlobalData.vvL
                        ElseIf (myGlobalData.v3 = -1) Then
                            myGlobalData.v3 = myGlobalData.vvL
                        ElseIf (myGlobalData.v4 = -1) Then
                            myGlobalData.v4 = myGlobalData.vvL
                        ElseIf (myGlobalData.v5 = -1) Then
                            myGlobalData.v5 = myGlobalData.vvL
                        Else
                        End If
                    End If

                    ' Stops only when cell 0 is neither "." nor "B" nor simvol.
                    If (myGlobalData.vKol = 0) Then Exit Do

                    myGlobalData.z += 1
                Loop While myGlobalData.z <= 4

                ' Example with vFStep = 1: the cells "+ + . + +" give v1 = vvG+2, v2..v5 = vvG,
                ' vvG+1, vvG+3 and vvG+4, and vKol = 5.
                If (myGlobalData.vKol = 5 And myGlobalData.v1 >= 0) Then
                    If (myGlobalData.f2.fCourseIsResolved_2(myGlobalData.v1, n) = True) Then Call fIf5(n, myGlobalData.v1)
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Eight-direction driver for fShablon5 with n = 1; fPrivF6_Main runs it before both mask
    ''' families.
    ''' </summary>
    Private Sub fPriv5_M_1()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablon5(myGlobalData.Protivnik, 1)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counterpart of fPriv5_M_1 for Igrok with n = 2.
    ''' </summary>
    Private Sub fPriv5_M_2()
        For myGlobalData.vj = 0 - 1 To 1
            For myGlobalData.vi = 0 - 1 To 1
                If (myGlobalData.vj = 0 And myGlobalData.vi = 0) Then
                Else
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    Call fShablon5(myGlobalData.Igrok, 2)
                End If
            Next
        Next
    End Sub


End Class
