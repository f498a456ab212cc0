''' <summary>
''' Scans the square field myGlobal2.vpole2_2 along all eight directions for short lines of "+"
''' cells broken by one or two gaps, and records each find in shared position tables in myGlobal2.
''' The mode passed to fPriv6_Main picks a path. Mode 2 runs the five-cell scan (fPriv5_M_1 →
''' fShablon5 → fIf5) and then the six-cell scan (fPriv6_M_Z_1 → fShablon6Z → fIf6Z). Both of these
''' can also mark vpole12. Mode 1 sets up a six-cell template store and runs fPrivF6_M_1 →
''' fShablonF6, which builds each template and has fCombinationF6 match it, with fIfF6 recording
''' hits. All scan state (loop counters, start cell, step, found positions) lives in myGlobalData,
''' so these methods must run in the order their callers use.
''' </summary>
Public Class myPriv6_2
    ''' <summary>
    ''' Receives the error flag from fCombinationF6 during the template scan; any value above zero
    ''' stops fShablonF6 at once.
    ''' </summary>
    Public vFlag As Integer
    ''' <summary>
    ''' Error output passed to fSetSymbol while templates are built; fCombinationF6 resets it to
    ''' zero on each call.
    ''' </summary>
    Private vFlagError As Integer

    ''' <summary>
    ''' Mode 2 runs the five-cell scan before the six-cell scan, and mode 1 runs the template scan.
    ''' Any other value of vFlag1 does nothing.
    ''' </summary>
    Public Sub fPriv6_Main(ByRef vpole12(,) As Char, ByVal vFlag1 As Integer)
        If vFlag1 = 2 Then
            fPriv5_M_1(vpole12)
            fPriv6_M_Z_1(vpole12)
        End If

        ' fValues1_F6 has to run first, because fShablonF6 reads vNumCombinations1 and
        ' vPosSymbolInLine and fills vData1.
        If vFlag1 = 1 Then
            fValues1_F6()
            fPrivF6_M_1(vpole12)
        End If
    End Sub
    ''' <summary>
    ''' Sets up the six-slot template store and the settings for the template scan: four '.'
    ''' placements are tried for each gap position, and each window starts at the scanned cell
    ''' itself, at offset 0.
    ''' </summary>
    Private Sub fValues1_F6()
        myGlobalData.vNumZ = 6
        myGlobalData.vData1.fInit2(myGlobalData.vNumZ)
        myGlobalData.vNumCombinations1 = 4
        myGlobalData.vPosSymbolInLine = 0
    End Sub
    ''' <summary>
    ''' Checks one six-cell template in vData against the field along vFStep, starting
    ''' vPosSymbolInLine2 cells before vvG. On a full match it records the "B"-slot and '.'-slot
    ''' cells through fIfF6. An error from fGetSymbol sets vFlagError2 to 1, which in turn stops the
    ''' caller's scan.
    ''' </summary>
    Public Sub fCombinationF6(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, _
    ByRef vpole12(,) As Char, ByRef vFlagError2 As Integer)
        Dim vVar1 As Boolean
        Dim vVar2 As Boolean
        vFlagError = 0
        vFlagError2 = 0
        ' These shared results must be reset on each call, since the previous template's values
        ' would otherwise leak into the final test.
        myGlobalData.vKol = 0
        myGlobalData.s = Chr(0)
        myGlobalData.v1 = -1
        myGlobalData.v2 = -1
        myGlobalData.z = 0
        Do
            ' With vPosSymbolInLine2 = 0 and a step of 1, z = 3 gives vvL = vvG + 3, the fourth
            ' cell of the window.
            myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - vPosSymbolInLine2) * myGlobalData.vFStep
            myGlobalData.f.fRez_N(myGlobal2.vSizePole2_2, myGlobalData.vvL)
            ' A True result ends the walk. Each cell adds at most one to vKol, so an early stop
            ' always leaves vKol below six and nothing is recorded.
            vVar1 = myGlobalData.f2.fZonaPole2(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5)
            If vVar1 = True Then
                Exit Do
            End If
            myGlobalData.s = myGlobal2.vpole2_2(myGlobalData.f.j, myGlobalData.f.i)
            ' Layer 0 holds the main symbol for slot z and layer 1 holds an alternative. The cell
            ' matches if it equals either one.
            vVar1 = vData.fGetSymbol(myGlobalData.vWorkChar, myGlobalData.z, 0, vFlagError2) Or _
                    vData.fGetSymbol(myGlobalData.vWorkChar2, myGlobalData.z, 1, vFlagError2)
            If vVar1 = True Then
                vFlagError2 = 1
                Exit Sub
            End If
            vVar1 = myGlobalData.s = myGlobalData.vWorkChar Or myGlobalData.s = myGlobalData.vWorkChar2

            If vVar1 = True Then
                ' Only '.', '+' or '0' in layer 0 count toward the six. A match on a slot with any
                ' other layer-0 symbol still leaves vKol short.
                vVar2 = myGlobalData.vWorkChar = "." Or myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0"
                If vVar2 = True Then
                    myGlobalData.vKol = myGlobalData.vKol + 1
                End If
                vVar2 = myGlobalData.z >= 0 And myGlobalData.z <= 5
                If vVar2 = True Then
                    ' The gap slot carries "." with "B" as its alternative, while the plain '.'
                    ' slot has Chr(0) in layer 1. These two tests tell the slots apart and keep
                    ' their cell indices in v1 and v2.
                    vVar1 = myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B"
                    If vVar1 = True Then myGlobalData.v1 = myGlobalData.vvL
                    vVar2 = myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Chr(0)
                    If vVar2 = True Then myGlobalData.v2 = myGlobalData.vvL

                End If

            End If
            ' vKol can only be zero here after the first cell, so the window is dropped at once
            ' unless cell 0 matches.
            vVar2 = myGlobalData.vKol = 0
            If vVar2 = True Then
                Exit Do
            End If
            myGlobalData.z = myGlobalData.z + 1
        Loop Until myGlobalData.z > 5
        ' All six slots must match and both special slots must be found. For example, the template
        ' "+ ./B + . + +" against the cells "+ B + . + +" gives v1 = vvG+step and v2 = vvG+3·step.
        vVar2 = myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 And myGlobalData.v2 >= 0
        If vVar2 = True Then fIfF6(myGlobalData.v1, vpole12)
    End Sub
    ''' <summary>
    ''' Builds every template for each start cell in the current direction and tests it with
    ''' fCombinationF6. Each template has six slots: slots 0 and 5 always hold simvol, one slot
    ''' vPosB in 1..4 holds "." with "B" as its alternative, one other slot vPosP in 1..4 holds ".",
    ''' and the rest hold simvol.
    ''' </summary>
    Private Sub fShablonF6(ByVal simvol As Char, ByRef vpole12(,) As Char)
        Dim vVar1 As Boolean
        For myGlobalData.vvj = 0 To myGlobal2.vSizePole2_2 - 1
            For myGlobalData.vvi = 0 To myGlobal2.vSizePole2_2 - 1
                ' Converts the row and column to a linear cell index, the start cell that
                ' fCombinationF6 reads.
                myGlobalData.vvG = myGlobalData.vvj * myGlobal2.vSizePole2_2 + myGlobalData.vvi
                myGlobalData.vFlagB = 0
                myGlobalData.vPosB = 0
                myGlobalData.vFlagS = 0
                myGlobalData.vPosS = 0
                myGlobalData.vFlagP = 0
                myGlobalData.vPosP = 0
                For myGlobalData.vPosB = 1 To 4
                    myGlobalData.vPosP = 1
                    myGlobalData.vFlagP = 0
                    ' The vvk passes walk vPosP through 1..4 while skipping vPosB. For vPosB = 2,
                    ' the '.' slot becomes 1, then nothing (the pass where vPosP equals vPosB),
                    ' then 3, then 4.
                    For myGlobalData.vvk = 0 To myGlobalData.vNumCombinations1 - 1
                        ' vPosP moves forward only after a template has actually placed its '.',
                        ' so the pass that skips vPosB does not advance it a second time.
                        vVar1 = myGlobalData.vFlagP = 1 And (myGlobalData.vPosP = 1 Or myGlobalData.vPosP = 2 Or myGlobalData.vPosP = 3)
                        If vVar1 = True Then myGlobalData.vPosP = myGlobalData.vPosP + 1
                        myGlobalData.vFlagP = 0
                        myGlobalData.vFlagB = 0
                        ' The gap slot and the '.' slot must differ. When they coincide, this pass
                        ' builds no template and moves vPosP past vPosB.
                        vVar1 = myGlobalData.vPosB = myGlobalData.vPosP
                        If vVar1 = True Then
                            myGlobalData.vFlagP = 0
                            myGlobalData.vPosP = myGlobalData.vPosP + 1
                        Else
                            ' The store is cleared before each template, so slots left over from
                            ' the previous template cannot remain.
                            myGlobalData.vData1.fClearArray(myGlobalData.vNumZ)
                            For myGlobalData.vvp = 0 To 5
                                myGlobalData.vFlagS = 1
                                ' vFlagB limits the "."/"B" gap to a single slot per template.
                                vVar1 = myGlobalData.vPosB = myGlobalData.vvp And myGlobalData.vFlagB = 0
                                If vVar1 = True Then
                                    vVar1 = myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError)
                                    If vVar1 = True Then
                                        Exit Sub
                                    End If
                                    vVar1 = myGlobalData.vData1.fSetSymbol("B", myGlobalData.vvp, 1, vFlagError)
                                    If vVar1 = True Then
                                        Exit Sub
                                    End If
                                    myGlobalData.vFlagS = 0
                                    myGlobalData.vFlagB = 1
                                End If
                                vVar1 = myGlobalData.vFlagS = 1
                                If vVar1 = True Then
                                    ' Only one '.' slot is placed per template. vFlagP then blocks
                                    ' further '.' slots until the next vvk pass.
                                    vVar1 = myGlobalData.vFlagP = 0 And myGlobalData.vvp = myGlobalData.vPosP
                                    If vVar1 = True Then
                                        vVar1 = myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError)
                                        If vVar1 = True Then
                                            Exit Sub
                                        End If
                                        myGlobalData.vFlagP = 1
                                        myGlobalData.vPosP = myGlobalData.vvp
                                        myGlobalData.vFlagS = 0
                                    End If
                                    vVar1 = myGlobalData.vFlagS = 1
                                    If vVar1 = True Then
                                        ' Any slot not taken by the gap or the '.' gets the line
                                        ' symbol. A True result from fSetSymbol ends the whole
                                        ' scan.
                                        vVar1 = myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, vFlagError)
                                        If vVar1 = True Then
                                            Exit Sub
                                        End If
                                        myGlobalData.vFlagS = 0
                                    End If
                                End If

                            Next

                            ' vFlag receives the error flag by reference, so a template error
                            ' aborts every remaining cell and direction.
                            fCombinationF6(myGlobalData.vData1, myGlobalData.vPosSymbolInLine, vpole12, vFlag)
                            vVar1 = vFlag > 0
                            If vVar1 = True Then Exit Sub
                        End If
                    Next

                Next

            Next
        Next

    End Sub
    ''' <summary>
    ''' For every cell taken as the gap, tests two six-cell windows along vFStep. The first window
    ''' has two simvol cells before the gap and three after; the second has one before and four
    ''' after. Because all eight directions are scanned, the mirror splits of three-two and four-one
    ''' are also found.
    ''' </summary>
    Private Sub fShablon6Z(ByVal simvol As Char, ByRef vpole12(,) As Char)
        Dim vVar1 As Boolean
        For myGlobalData.vvj = 0 To myGlobal2.vSizePole2_2 - 1
            For myGlobalData.vvi = 0 To myGlobal2.vSizePole2_2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobal2.vSizePole2_2 + myGlobalData.vvi
                myGlobalData.v1 = -1
                myGlobalData.v2 = -1
                myGlobalData.v3 = -1
                myGlobalData.v4 = -1
                myGlobalData.v5 = -1
                myGlobalData.vKol = 0
                myGlobalData.z = 0
                Do
                    ' (z − 2) puts the window on vvG−2·step through vvG+3·step, with vvG at z = 2.
                    myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - 2) * myGlobalData.vFStep
                    myGlobalData.f.fRez_N(myGlobal2.vSizePole2_2, myGlobalData.vvL)
                    vVar1 = myGlobalData.f2.fZonaPole2(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5)
                    If vVar1 = True Then
                        Exit Do
                    End If
                    myGlobalData.s = myGlobal2.vpole2_2(myGlobalData.f.j, myGlobalData.f.i)
                    vVar1 = myGlobalData.z = 0 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v1 = myGlobalData.vvL
                    End If
                    vVar1 = myGlobalData.z = 1 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v2 = myGlobalData.vvL
                    End If
                    ' The gap cell itself (z = 2, which is vvG) must be '.' or "B"; it is counted
                    ' but not stored in v1..v5.
                    vVar1 = myGlobalData.z = 2 And (myGlobalData.s = "." Or myGlobalData.s = "B")
                    If vVar1 = True Then myGlobalData.vKol = myGlobalData.vKol + 1
                    vVar1 = myGlobalData.z = 3 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v3 = myGlobalData.vvL
                    End If
                    vVar1 = myGlobalData.z = 4 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v4 = myGlobalData.vvL
                    End If
                    vVar1 = myGlobalData.z = 5 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v5 = myGlobalData.vvL
                    End If
                    ' This can only stop the walk after the first cell, since vKol never drops
                    ' back to zero once counted.
                    vVar1 = myGlobalData.vKol = 0
                    If vVar1 = True Then
                        Exit Do
                    End If
                    myGlobalData.z = myGlobalData.z + 1
                Loop Until myGlobalData.z > 5
                ' vKol = 6 means that every one of the six cells matched its slot.
                vVar1 = myGlobalData.vKol = 6 And myGlobalData.vvG >= 0
                If vVar1 = True Then
                    ' fCheck_5Z_2 gets the gap and the five line cells, and only a False result
                    ' records the gap.
                    If myGlobalData.f2.fCheck_5Z_2(myGlobalData.vvG, myGlobalData.v1, myGlobalData.v2, myGlobalData.v3, myGlobalData.v4, _
                    myGlobalData.v5) = False Then 'not checked yet
                        fIf6Z(myGlobalData.vvG, vpole12)
                    End If
                End If
                ' The second window reuses the shared results, so they are reset before it starts.
                myGlobalData.v1 = -1
                myGlobalData.v2 = -1
                myGlobalData.v3 = -1
                myGlobalData.v4 = -1
                myGlobalData.v5 = -1
                myGlobalData.vKol = 0
                myGlobalData.z = 0
                Do
                    ' (z − 1) puts the window on vvG−step through vvG+4·step, with the gap at z =
                    ' 1.
                    myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - 1) * myGlobalData.vFStep
                    myGlobalData.f.fRez_N(myGlobal2.vSizePole2_2, myGlobalData.vvL)
                    vVar1 = myGlobalData.f2.fZonaPole2(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5)
                    If vVar1 = True Then
                        Exit Do
                    End If
                    myGlobalData.s = myGlobal2.vpole2_2(myGlobalData.f.j, myGlobalData.f.i)
                    vVar1 = myGlobalData.z = 0 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v1 = myGlobalData.vvL
                    End If
                    ' In this window v1 is the single cell before the gap, and v2..v5 are the four
                    ' cells after it.
                    vVar1 = myGlobalData.z = 1 And (myGlobalData.s = "." Or myGlobalData.s = "B")
                    If vVar1 = True Then myGlobalData.vKol = myGlobalData.vKol + 1
                    vVar1 = myGlobalData.z = 2 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v2 = myGlobalData.vvL
                    End If
                    vVar1 = myGlobalData.z = 3 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v3 = myGlobalData.vvL
                    End If
                    vVar1 = myGlobalData.z = 4 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v4 = myGlobalData.vvL
                    End If
                    vVar1 = myGlobalData.z = 5 And myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        myGlobalData.v5 = myGlobalData.vvL
                    End If

                    vVar1 = myGlobalData.vKol = 0
                    If vVar1 = True Then
                        Exit Do
                    End If
                    myGlobalData.z = myGlobalData.z + 1
                Loop Until myGlobalData.z > 5
                vVar1 = myGlobalData.vKol = 6 And myGlobalData.vvG >= 0
                If vVar1 = True Then
                    If myGlobalData.f2.fCheck_5Z_2(myGlobalData.vvG, myGlobalData.v1, myGlobalData.v2, myGlobalData.v3, myGlobalData.v4, _
                    myGlobalData.v5) = False Then 'not checked yet
                        fIf6Z(myGlobalData.vvG, vpole12)
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Appends the pair of the gap cell k and the '.' cell v2, which fCombinationF6 set, to
    ''' vPozicF6. Unlike fIf6Z and fIf5, it leaves vpole12 unchanged.
    ''' </summary>
    Private Sub fIfF6(ByVal k As Integer, ByRef vpole12(,) As Char)
        ' The table stops growing once the count has passed BLOCK_SIZE2; later finds are dropped
        ' without notice.
        If myGlobal2.vNumPozicF6 > myGlobal2.BLOCK_SIZE2 Then Exit Sub
        myGlobal2.vPozicF6(myGlobal2.vNumPozicF6, 0) = k
        myGlobal2.vPozicF6(myGlobal2.vNumPozicF6, 1) = myGlobalData.v2
        myGlobal2.vNumPozicF6 = myGlobal2.vNumPozicF6 + 1

    End Sub
    ''' <summary>
    ''' Appends gap cell k to vPozicClosedCages and, when a field was passed, marks that cell "6" in
    ''' vpole12.
    ''' </summary>
    Private Sub fIf6Z(ByVal k As Integer, ByRef vpole12(,) As Char)

        If myGlobal2.vNumPozicClosedCages > myGlobal2.BLOCK_SIZE2 Then Exit Sub
        myGlobal2.vPozicClosedCages(myGlobal2.vNumPozicClosedCages) = k
        myGlobal2.vNumPozicClosedCages = myGlobal2.vNumPozicClosedCages + 1
        myGlobalData.f.fRez_N(myGlobal2.vSizePole2_2, k)
        ' vpole12 may be Nothing, in which case only the table is updated.
        If vpole12 Is Nothing Then Exit Sub
        vpole12(myGlobalData.f.j, myGlobalData.f.i) = "6"
    End Sub

    ''' <summary>
    ''' Appends k and the four "+" cells v2..v5 that fShablon5 found to vPozic5Z, then marks k as
    ''' "5" in vpole12 if a field was given.
    ''' </summary>
    Private Sub fIf5(ByVal k As Integer, ByRef vpole12(,) As Char)

        If myGlobal2.vNumPozic5Z > myGlobal2.BLOCK_SIZE2 Then Exit Sub
        myGlobal2.vPozic5Z(myGlobal2.vNumPozic5Z, 0) = k
        myGlobal2.vPozic5Z(myGlobal2.vNumPozic5Z, 1) = myGlobalData.v2
        myGlobal2.vPozic5Z(myGlobal2.vNumPozic5Z, 2) = myGlobalData.v3
        myGlobal2.vPozic5Z(myGlobal2.vNumPozic5Z, 3) = myGlobalData.v4
        myGlobal2.vPozic5Z(myGlobal2.vNumPozic5Z, 4) = myGlobalData.v5
        myGlobal2.vNumPozic5Z = myGlobal2.vNumPozic5Z + 1
        myGlobalData.f.fRez_N(myGlobal2.vSizePole2_2, k)
        If vpole12 Is Nothing Then Exit Sub
        vpole12(myGlobalData.f.j, myGlobalData.f.i) = "5"
    End Sub
    ''' <summary>
    ''' Runs the six-cell gap scan for "+" once in each of the eight neighbour directions.
    ''' </summary>
    Private Sub fPriv6_M_Z_1(ByRef vpole12(,) As Char)
        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then Continue For
                ' Turns a row/column offset into a linear step. With a side of 10, vj = −1 and vi
                ' = 1 give −9, one row up and one column right.
                myGlobalData.vFStep = myGlobal2.vSizePole2_2 * myGlobalData.vj + myGlobalData.vi
                fShablon6Z("+", vpole12)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs the template scan for "+" once in each of the eight directions, stopping after the
    ''' eight only if fShablonF6 does not stop first through its own exits.
    ''' </summary>
    Private Sub fPrivF6_M_1(ByRef vpole12(,) As Char)
        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then Continue For
                myGlobalData.vFStep = myGlobal2.vSizePole2_2 * myGlobalData.vj + myGlobalData.vi
                fShablonF6("+", vpole12)
            Next
        Next
    End Sub
    ''' <summary>
    ''' For each start cell, walks five cells along vFStep and records the window when it holds
    ''' exactly four simvol cells and one '.' or "B" cell in any order. For example, "+ + . + +"
    ''' gives v1 = vvG+2·step and v2..v5 = the four "+" cells.
    ''' </summary>
    Private Sub fShablon5(ByVal simvol As Char, ByRef vpole12(,) As Char)
        Dim vVar1 As Boolean
        For myGlobalData.vvj = 0 To myGlobal2.vSizePole2_2 - 1
            For myGlobalData.vvi = 0 To myGlobal2.vSizePole2_2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobal2.vSizePole2_2 + myGlobalData.vvi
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
                    myGlobalData.f.fRez_N(myGlobal2.vSizePole2_2, myGlobalData.vvL)
                    vVar1 = myGlobalData.f2.fZonaPole2(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 4)
                    If vVar1 = True Then
                        Exit Do
                    End If
                    myGlobalData.s = myGlobal2.vpole2_2(myGlobalData.f.j, myGlobalData.f.i)


                    ' Only the first '.' or "B" cell is counted, so a second gap leaves vKol below
                    ' five.
                    vVar1 = (myGlobalData.s = "." Or myGlobalData.s = "B") And myGlobalData.v1 = -1
                    If vVar1 = True Then
                        myGlobalData.v1 = myGlobalData.vvL
                        myGlobalData.vKol = myGlobalData.vKol + 1
                    End If
                    ' The simvol cells fill v2..v5 in walk order; each is counted even once all
                    ' four slots are taken.
                    vVar1 = myGlobalData.s = simvol
                    If vVar1 = True Then
                        myGlobalData.vKol = myGlobalData.vKol + 1
                        vVar1 = myGlobalData.v2 = -1
                        If vVar1 = True Then
                            myGlobalData.v2 = myGlobalData.vvL
                        Else
                            vVar1 = myGlobalData.v3 = -1
                            If vVar1 = True Then
                                myGlobalData.v3 = myGlobalData.vvL
                            Else
                                vVar1 = myGlobalData.v4 = -1
                                If vVar1 = True Then
                                    myGlobalData.v4 = myGlobalData.vvL
                                Else
                                    vVar1 = myGlobalData.v5 = -1
                                    If vVar1 = True Then
                                        myGlobalData.v5 = myGlobalData.vvL
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The walk is dropped after the first cell unless that cell is a gap or
                    ' simvol.
                    vVar1 = myGlobalData.vKol = 0
                    If vVar1 = True Then
                        Exit Do
                    End If
                    myGlobalData.z = myGlobalData.z + 1
                Loop Until myGlobalData.z > 4

                ' v1 >= 0 makes sure the single gap really exists, and that gap cell is what fIf5
                ' stores and marks.
                vVar1 = myGlobalData.vKol = 5 And myGlobalData.v1 >= 0
                If vVar1 = True Then fIf5(myGlobalData.v1, vpole12)

            Next
        Next

    End Sub
    Private Sub fPriv5_M_1(ByRef vpole12(,) As Char)
        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then Continue For
                'поиск 5 клеток по одной прямой
                myGlobalData.vFStep = myGlobal2.vSizePole2_2 * myGlobalData.vj + myGlobalData.vi
                fShablon5("+", vpole12)
            Next
        Next

    End Sub
End Class
