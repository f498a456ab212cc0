' Searches a square board for six-cell line patterns and for repeated groups of positions, and
' passes what it finds to follow-up routines. Positions are linear indexes, row times vSizePole2
' plus column. The board itself is held in several grids of one-character strings. fValues1_1D
' sets the pattern size and counts that dShablon1D relies on. dShablon1D builds each pattern in
' vData1 and calls fCombination1D for every start cell; fCombination1D walks the line at step
' vFStep, records the matching cells in the v1…v14 fields, then picks among fIf1, fIf1_4Z and
' fIf1BBBPlusB. Every counter, flag and result is a field of myGlobalData, so routines that reuse
' the same loop counter must not be called inside each other's loops.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class myPriv1
    ''' <summary>
    ''' Counts how many of the eight cells round vPosition hold vSymbol_1 in vpole2, so the result
    ''' is 0 to 8; vKol is shared, so read the return value rather than the field.
    ''' </summary>
    Private Function fCountSymbols(ByVal vPosition As Integer, ByVal vSymbol_1 As String) As Integer
        myGlobalData.vKol = 0
        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then

                Else
                    ' Offset of the neighbour as a linear step; with a width of 15, vj = -1 and vi
                    ' = 1 give -14, the cell up and to the right.
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    myGlobalData.vvL = vPosition + myGlobalData.vFStep

                    ' The centre is converted first so that the off-board test sees the centre's
                    ' row and column plus the offset; the second fRez_N call then points f.j and
                    ' f.i at the neighbour for the grid read.
                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, vPosition)
                    ' Neighbours off the board, or reached by wrapping round a side edge, are skipped.
                    If (myGlobalData.f2.fZonaPole(myGlobalData.f.j + myGlobalData.vj, myGlobalData.f.i + myGlobalData.vi, myGlobalData.vFStep, 1, 1)) = True Then
                        Continue For
                    End If
                    myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
                    myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)
                    If myGlobalData.s = vSymbol_1 Then myGlobalData.vKol = myGlobalData.vKol + 1
                End If
            Next
        Next
        Return myGlobalData.vKol
    End Function
    ''' <summary>
    ''' Fills the first vNumEls slots with -1, the end marker at which dIsk and dBlockRound stop
    ''' reading; it reuses vvj, so it must not run inside a loop on that counter.
    ''' </summary>
    Private Sub fToCleanMass2D(ByRef vMass() As Integer, ByVal vNumEls As Integer)
        For myGlobalData.vvj = 0 To vNumEls - 1
            vMass(myGlobalData.vvj) = -1
        Next

    End Sub

    ''' <summary>
    ''' Copies column vNumColumn of the first vNumEls rows into the one-dimensional vMass2, which
    ''' must hold at least vNumEls elements.
    ''' </summary>
    Private Sub fCopyMass1_2DInMass2_1D(ByRef vMass1(,) As Integer, ByVal vNumColumn As Integer, ByRef vMass2() As Integer, ByVal vNumEls As Integer)
        For myGlobalData.vvj = 0 To vNumEls - 1
            vMass2(myGlobalData.vvj) = vMass1(myGlobalData.vvj, vNumColumn)
        Next
    End Sub


    ''' <summary>
    ''' Treats two columns as a lookup table: the first row whose vNumColumn1 value equals
    ''' vPozicIgrok replaces vPozicIgrok with that row's vNumColumn2 value and returns True; if no
    ''' row matches it returns False and vPozicIgrok is unchanged.
    ''' </summary>
    Private Function fDetermPosInMass2D(ByRef vMass1(,) As Integer, ByVal vNumColumn1 As Integer, ByVal vNumColumn2 As Integer, ByVal vNumEls As Integer) As Boolean
        For myGlobalData.vvj = 0 To vNumEls - 1
            If vMass1(myGlobalData.vvj, vNumColumn1) = myGlobalData.vPozicIgrok Then
                myGlobalData.vPozicIgrok = vMass1(myGlobalData.vvj, vNumColumn2)
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Finds the lowest group number, column 2 of vPozicIgrok17, that at least two rows share, and
    ''' puts the positions (column 0) of its first two rows into vPos1 and vPos2. For example, rows
    ''' (40, group 1), (12, group 0), (55, group 1): group 0 occurs once, so group 1 gives vPos1 =
    ''' 40 and vPos2 = 55.
    ''' </summary>
    Private Sub fCrossing3Z3Igrok()
        myGlobalData.vFlagP1 = 0
        myGlobalData.vPos1_1 = -1
        myGlobalData.vPos1 = -1
        myGlobalData.vPos2 = -1
        For myGlobalData.vvj = 0 To myGlobalData.vNumCont3Igrok - 1
            myGlobalData.vFlagP1 = 0
            For myGlobalData.vvi = 0 To myGlobalData.vNumPozicIgrok17 - 1
                ' The row that opens a group clears this flag, so that row is not compared with
                ' itself in the second test.
                myGlobalData.vFlagForCycle = 1
                If myGlobalData.vFlagP1 = 0 Then
                    myGlobalData.vNumL1 = myGlobalData.vPozicIgrok17(myGlobalData.vvi, 2)
                    If myGlobalData.vNumL1 = myGlobalData.vvj Then
                        myGlobalData.vFlagP1 = 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok17(myGlobalData.vvi, 0)
                        myGlobalData.vFlagForCycle = 0
                    End If
                End If
                If myGlobalData.vFlagP1 = 1 And myGlobalData.vFlagForCycle = 1 Then
                    myGlobalData.vNumL2 = myGlobalData.vPozicIgrok17(myGlobalData.vvi, 2)
                    If myGlobalData.vNumL1 = myGlobalData.vNumL2 Then
                        myGlobalData.vPos1 = myGlobalData.vPos1_1
                        myGlobalData.vPos2 = myGlobalData.vPozicIgrok17(myGlobalData.vvi, 0)
                        myGlobalData.vFlagPos12 = 1
                        ' vFlagPos12 is set only here; when no group repeats, vPos1 and vPos2 stay
                        ' -1 and vFlagPos12 keeps whatever value it had before the call.
                        Exit Sub
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same search as fCrossing3Z3Igrok, run on vPozicProtivnik17 and vNumCont3Protivnik, writing
    ''' the same shared result fields.
    ''' </summary>
    Private Sub fCrossing3Z3Protivnik()
        myGlobalData.vFlagP1 = 0
        myGlobalData.vPos1_1 = -1
        myGlobalData.vPos1 = -1
        myGlobalData.vPos2 = -1
        For myGlobalData.vvj = 0 To myGlobalData.vNumCont3Protivnik - 1
            myGlobalData.vFlagP1 = 0
            For myGlobalData.vvi = 0 To myGlobalData.vNumPozicProtivnik17 - 1
                myGlobalData.vFlagForCycle = 1
                If myGlobalData.vFlagP1 = 0 Then
                    myGlobalData.vNumL1 = myGlobalData.vPozicProtivnik17(myGlobalData.vvi, 2)
                    If myGlobalData.vNumL1 = myGlobalData.vvj Then
                        myGlobalData.vFlagP1 = 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik17(myGlobalData.vvi, 0)
                        myGlobalData.vFlagForCycle = 0
                    End If
                End If
                If myGlobalData.vFlagP1 = 1 And myGlobalData.vFlagForCycle = 1 Then
                    myGlobalData.vNumL2 = myGlobalData.vPozicProtivnik17(myGlobalData.vvi, 2)
                    If myGlobalData.vNumL1 = myGlobalData.vNumL2 Then
                        myGlobalData.vPos1 = myGlobalData.vPos1_1
                        myGlobalData.vPos2 = myGlobalData.vPozicProtivnik17(myGlobalData.vvi, 0)
                        myGlobalData.vFlagPos12 = 1
                        Exit Sub
                    End If
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Linear search of the first vNumEl elements. A hit returns vPos and sets vFlag3 to 1; a miss
    ''' returns -1 and leaves vFlag3 untouched, so the caller must clear it first.
    ''' </summary>
    Private Function fSearchInMass(ByVal vPos As Integer, ByRef vMass() As Integer, ByVal vNumEl As Integer, ByRef vFlag3 As Integer) As Integer
        For myGlobalData.vvj = 0 To vNumEl - 1
            If vMass(myGlobalData.vvj) = vPos Then
                vFlag3 = 1
                Return vPos
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Compacts into the front of vPozicIgrok2 one entry for each value that follows an equal
    ''' value, and ends the result with -1. For example, 5, 5, 7, 9, 9, -1 becomes 5, 9, -1 at the
    ''' front. The write index never passes the read index.
    ''' </summary>
    Private Sub dIsk()
        myGlobalData.v1 = -1
        myGlobalData.vvj = 0 : myGlobalData.vvi = 0
        ' The condition is always true; the only way out is a -1 in the array, so vPozicIgrok2
        ' must contain one.
        Do While myGlobalData.vvj >= 0
            If myGlobalData.vPozicIgrok2(myGlobalData.vvj) = -1 Then
                Exit Do
            End If
            If myGlobalData.vPozicIgrok2(myGlobalData.vvj) = myGlobalData.v1 Then
                myGlobalData.vPozicIgrok2(myGlobalData.vvi) = myGlobalData.vPozicIgrok2(myGlobalData.vvj)
                myGlobalData.vvi = myGlobalData.vvi + 1
                myGlobalData.vPozicIgrok2(myGlobalData.vvi) = -1
            End If
            myGlobalData.v1 = myGlobalData.vPozicIgrok2(myGlobalData.vvj)
            myGlobalData.vvj = myGlobalData.vvj + 1
        Loop
    End Sub

    ''' <summary>
    ''' Takes the position list vMas1, which ends at -1 or after 300 entries, and counts each
    ''' position's neighbours marked "B" in vpole4_1. It returns the position with the highest count
    ''' and sets flag to 1.
    ''' </summary>
    Private Function dBlockRound(ByRef vMas1() As Integer, ByRef flag As Integer) As Integer
        Dim vMass(,) As Integer
        Dim vNumCount As Integer
        Dim vPosNomZone As Integer
        Dim vNum As Integer
        vNumCount = -1
        vNum = -1
        vPosNomZone = -1
        ' One row per input position: column 0 is the position and column 1 its "B" neighbour
        ' count.
        ReDim vMass(299, 1)
        myGlobalData.vvNom = 0
        For myGlobalData.vvj = 0 To 299
            myGlobalData.vPozic = vMas1(myGlobalData.vvj)
            If myGlobalData.vPozic = -1 Then
                Exit For
            End If
            myGlobalData.vKol = 0
            For myGlobalData.vj = -1 To 1
                For myGlobalData.vi = -1 To 1
                    If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then

                    Else
                        myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                        myGlobalData.vvL = myGlobalData.vPozic + myGlobalData.vFStep

                        myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vPozic)
                        ' As in fCountSymbols.
                        If (myGlobalData.f2.fZonaPole(myGlobalData.f.j + myGlobalData.vj, myGlobalData.f.i + myGlobalData.vi, myGlobalData.vFStep, 1, 1)) = True Then
                            Continue For
                        End If
                        myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
                        myGlobalData.s = myGlobalData.vpole4_1(myGlobalData.f.j, myGlobalData.f.i)
                        If myGlobalData.s = "B" Then myGlobalData.vKol = myGlobalData.vKol + 1
                    End If
                Next
            Next
            vMass(myGlobalData.vvj, 0) = myGlobalData.vPozic
            vMass(myGlobalData.vvj, 1) = myGlobalData.vKol
            myGlobalData.vvNom = myGlobalData.vvNom + 1
        Next
        ' The first entry seeds the best, and later entries win only with a strictly higher count,
        ' so ties go to the earlier one; counts 2, 4, 4 select the second entry.
        If myGlobalData.vvNom > 0 Then
            For myGlobalData.vvi = 0 To myGlobalData.vvNom - 1
                If vNum > -1 Then
                    If vMass(myGlobalData.vvi, 1) > vNumCount Then
                        vNumCount = vMass(myGlobalData.vvi, 1)
                        vNum = myGlobalData.vvi
                    End If
                End If
                If vNum = -1 Then
                    vNumCount = vMass(myGlobalData.vvi, 1)
                    vNum = myGlobalData.vvi
                End If
            Next
            vPosNomZone = vMass(vNum, 0)
            flag = 1
        End If
        ' With an empty list the result is -1 and flag keeps its old value.
        Return vPosNomZone
    End Function


    ''' <summary>
    ''' Must run before dShablon1D, which reads vData1, vNumZ, vHalfNumPosInLine and
    ''' vNumCombinations1. The line is six cells long, and 6 / 2 stores 3 as the half length.
    ''' </summary>
    Private Sub fValues1_1D()
        myGlobalData.vNumZ = 6
        myGlobalData.vData1.fInit2(myGlobalData.vNumZ)
        myGlobalData.vNumPosInLine = myGlobalData.vNumZ
        myGlobalData.vHalfNumPosInLine = myGlobalData.vNumPosInLine / 2
        myGlobalData.vNumCastAwayPosFromALine = 2
        myGlobalData.vNumCombinations1 = 3
        myGlobalData.vPosSymbolInLine = 0
    End Sub


    ''' <summary>
    ''' Matches the six-cell pattern in vData against the board line that starts at vvG and moves by
    ''' vFStep; both are set by the caller. n selects which set of grids is read, the _1 or the _2
    ''' ones. The v fields start at -1, meaning not found.
    ''' </summary>
    Public Sub fCombination1D(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        myGlobalData.vFlagC = 0
        myGlobalData.vKol = 0
        myGlobalData.s = Nothing : myGlobalData.s2 = Nothing : myGlobalData.s3 = Nothing
        myGlobalData.vNumB = 0
        myGlobalData.v1 = -1 : myGlobalData.v2 = -1 : myGlobalData.v3 = -1 : myGlobalData.v4 = -1 : myGlobalData.v5 = -1 : myGlobalData.v6 = -1 : myGlobalData.v7 = -1 : myGlobalData.v8 = -1 : myGlobalData.v9 = -1 : myGlobalData.v10 = -1 : myGlobalData.v11 = -1 : myGlobalData.v12 = -1 : myGlobalData.v13 = -1 : myGlobalData.v14 = -1
        myGlobalData.vNumB2 = 0
        myGlobalData.vFlagZona = 1
        myGlobalData.vFlagClose = 0
        myGlobalData.vNumL1 = -1 : myGlobalData.vNumL2 = -1 : myGlobalData.vNumL3 = -1 : myGlobalData.vNumL4 = -1
        ' z 0 to 5 are the pattern cells; z -1 and 6 are the cells just beyond each end, which are
        ' only inspected and never matched.
        For myGlobalData.z = -1 To 6
            myGlobalData.vFlagZona = 1
            ' With vPosSymbolInLine2 = 0, a step of 15 and vvG = 20, z runs over cells 5, 20, 35 …
            ' 95, 110.
            myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - vPosSymbolInLine2) * myGlobalData.vFStep
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
            ' A pattern cell outside the board ends the walk before vKol can reach 6; an end cell
            ' outside only clears vFlagZona.
            If (myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5)) Then
                myGlobalData.vFlagZona = 0
                If myGlobalData.z >= 0 And myGlobalData.z <= 5 Then Exit For
            End If
            If myGlobalData.z = -1 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0 Then myGlobalData.v11 = myGlobalData.vvL
            If myGlobalData.z = 6 And myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0 Then myGlobalData.v12 = myGlobalData.vvL
            ' s is the board symbol, s2 and s3 are per-side marks, and vNumL is the cell's value
            ' in vpole6, compared later to tell lines apart.
            If myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0 Then
                myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)
                If n = 1 Then myGlobalData.s2 = myGlobalData.vpole4_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.s2 = myGlobalData.vpole4_2(myGlobalData.f.j, myGlobalData.f.i)
                If n = 1 Then myGlobalData.s3 = myGlobalData.vpole5_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.s3 = myGlobalData.vpole5_2(myGlobalData.f.j, myGlobalData.f.i)
                myGlobalData.vNumL = -1
                If n = 1 Then myGlobalData.vNumL = myGlobalData.vpole6_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.vNumL = myGlobalData.vpole6_2(myGlobalData.f.j, myGlobalData.f.i)

                If myGlobalData.z >= 0 And myGlobalData.z <= 5 Then
                    ' Row 0 of the pattern is the required symbol and row 1 an optional "B"
                    ' marker; a failed read sets the error flag and leaves without any follow-up
                    ' call.
                    If vData.fGetSymbol(myGlobalData.vWorkChar, myGlobalData.z, 0, vFlagError2) Or vData.fGetSymbol(myGlobalData.vWorkChar2, myGlobalData.z, 1, vFlagError2) Then
                        vFlagError2 = 1 : Exit Sub
                    End If
                    If myGlobalData.s = myGlobalData.vWorkChar Or myGlobalData.s = myGlobalData.vWorkChar2 Then
                        ' vKol counts matched cells, so it equals 6 only when all six match.
                        If (myGlobalData.vWorkChar = "." Or myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") Then
                            myGlobalData.vKol = myGlobalData.vKol + 1

                            ' Interior cells marked "B" on the board but not in the pattern are
                            ' recorded; the first three go to v5, v9 and v10, and their vpole6
                            ' values go to vNumL1 to vNumL3.
                            If myGlobalData.s2 = "B" And myGlobalData.vWorkChar2 <> "B" And myGlobalData.z > 0 And myGlobalData.z < 5 Then
                                myGlobalData.vFlagC = 1
                                If myGlobalData.vNumB = 0 Then myGlobalData.v5 = myGlobalData.vvL : myGlobalData.vNumL1 = myGlobalData.vNumL
                                If myGlobalData.vNumB = 1 Then myGlobalData.v9 = myGlobalData.vvL : myGlobalData.vNumL2 = myGlobalData.vNumL
                                If myGlobalData.vNumB = 2 Then myGlobalData.v10 = myGlobalData.vvL : myGlobalData.vNumL3 = myGlobalData.vNumL
                                myGlobalData.vNumB = myGlobalData.vNumB + 1
                            End If
                            ' Only the first cell marked "B" in both the board and the pattern is
                            ' kept, in v13 and vNumL4; vNumB2 still counts all of them.
                            If myGlobalData.s2 = "B" And myGlobalData.vWorkChar2 = "B" And myGlobalData.z > 0 And myGlobalData.z < 5 Then
                                If myGlobalData.vNumB2 = 0 Then myGlobalData.v13 = myGlobalData.vvL : myGlobalData.vNumL4 = myGlobalData.vNumL
                                myGlobalData.vNumB2 = myGlobalData.vNumB2 + 1
                            End If
                            If myGlobalData.s2 = "." And myGlobalData.vWorkChar2 = "B" And myGlobalData.z > 0 And myGlobalData.z < 5 Then
                                If myGlobalData.v14 = -1 Then myGlobalData.v14 = myGlobalData.vvL
                            End If
                        End If
                        ' Empty pattern end cells are kept in v3 (z = 0) and v4 (z = 5).
                        If (myGlobalData.z = 0 Or myGlobalData.z = 5) And myGlobalData.vWorkChar = "." Then
                            If myGlobalData.z = 0 Then myGlobalData.v3 = myGlobalData.vvL
                            If myGlobalData.z = 5 Then myGlobalData.v4 = myGlobalData.vvL
                        End If

                        ' v1 holds the last interior cell carrying the pattern's "B" marker. Empty
                        ' cells with no marker fill v6, v7 and v8 in order, so a marker at z = 1
                        ' leaves z 2, 3 and 4 in v6 to v8.
                        If myGlobalData.z > 0 And myGlobalData.z < 5 Then
                            If myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B" Then myGlobalData.v1 = myGlobalData.vvL
                            If myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing Then
                                If myGlobalData.s3 <> "B" Then myGlobalData.v2 = myGlobalData.vvL
                                If myGlobalData.v6 = -1 Then
                                    myGlobalData.v6 = myGlobalData.vvL
                                Else
                                    If myGlobalData.v7 = -1 Then
                                        myGlobalData.v7 = myGlobalData.vvL
                                    Else
                                        If myGlobalData.v8 = -1 Then
                                            myGlobalData.v8 = myGlobalData.vvL
                                        Else

                                        End If
                                    End If
                                End If
                            End If

                        End If

                    End If

                    ' vKol is still 0 here only when the first pattern cell failed, so that is the
                    ' only mismatch that stops the walk early.
                    If myGlobalData.vKol = 0 Then Exit For
                Else
                    ' And binds tighter than Or here, so this reads as (side 2 plays "+" or side 1
                    ' plays "+") and the end cell holds "+", which marks the line as closed.
                    If (n = 2 And myGlobalData.Igrok = "+" Or n = 1 And myGlobalData.Protivnik = "+") And myGlobalData.s = "+" Then myGlobalData.vFlagClose = 1
                End If
            End If
        Next
        ' Each follow-up call below needs a full match plus its own recorded cells.
        If myGlobalData.vKol = 6 Then
            If myGlobalData.v1 >= 0 And myGlobalData.v6 >= 0 And myGlobalData.v7 >= 0 And myGlobalData.v8 >= 0 Then
                fIf1(n, myGlobalData.v1)
            End If
            If myGlobalData.vFlagC = 1 And myGlobalData.v2 >= 0 And myGlobalData.v1 >= 0 And myGlobalData.v5 >= 0 Then
                fIf1_4Z(n, myGlobalData.v1, myGlobalData.v5)
            End If
            ' The "0" side qualifies unconditionally, and the "+" side only when neither end cell
            ' closed the line.
            If myGlobalData.vFlagC = 1 And myGlobalData.v5 >= 0 And myGlobalData.v9 >= 0 And myGlobalData.v10 >= 0 And ((n = 2 And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And myGlobalData.vFlagClose = 0)) Or (n = 1 And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And myGlobalData.vFlagClose = 0))) Then
                ' The three "B" cells and the doubly marked cell must all lie on different lines
                ' by their vpole6 values; vNumL4 stays -1 when v13 was never set.
                If myGlobalData.vNumB > 2 And myGlobalData.vNumL1 <> myGlobalData.vNumL2 And myGlobalData.vNumL1 <> myGlobalData.vNumL3 And myGlobalData.vNumL2 <> myGlobalData.vNumL3 And myGlobalData.vNumL1 <> myGlobalData.vNumL4 And myGlobalData.vNumL2 <> myGlobalData.vNumL4 And myGlobalData.vNumL3 <> myGlobalData.vNumL4 Then fIf1BBBPlusB(n)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Skips the scan when either position count exceeds BLOCK_SIZE5. Otherwise it runs
    ''' fCombination1D from every board cell, with the "B" marker placed on pattern slot 1 or 2. It
    ''' uses the vFStep already set by its caller.
    ''' </summary>
    Private Sub dShablon1D(ByVal simvol As Char, ByVal n As Integer)
        If myGlobalData.vNumPozicIgrok12 > myGlobalData.BLOCK_SIZE5 Then Exit Sub
        If myGlobalData.vNumPozicProtivnik12 > myGlobalData.BLOCK_SIZE5 Then Exit Sub
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                ' Row-major linear index of the start cell; with a width of 15, row 2 and column 3
                ' give 33.
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi
                For myGlobalData.vPosB = 0 To 1
                    For myGlobalData.vvk = 0 To myGlobalData.vNumCombinations1 - 1
                        myGlobalData.vFlagB = 0
                        myGlobalData.vData1.fClearArray(myGlobalData.vNumZ)
                        For myGlobalData.vvp = 1 To 4
                            myGlobalData.vFlagS = 1
                            ' vPosB is 0 or 1, always below vHalfNumPosInLine - 1 = 2, so the
                            ' marker goes on slot vPosB + 1 and vFlagB keeps it to one slot.
                            If myGlobalData.vPosB < myGlobalData.vHalfNumPosInLine - 1 And myGlobalData.vPosB = myGlobalData.vvp - 1 And myGlobalData.vFlagB = 0 Then
                                If myGlobalData.vData1.fSetSymbol("."c, myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                If myGlobalData.vData1.fSetSymbol("B"c, myGlobalData.vvp, 1, vFlagError) Then Exit Sub
                                myGlobalData.vFlagS = 0
                                myGlobalData.vFlagB = 1
                            End If
                            If myGlobalData.vFlagS = 1 Then
                                If myGlobalData.vData1.fSetSymbol("."c, myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                            End If
                        Next
                        ' The two end slots are set apart from the loop, giving six "." cells in
                        ' row 0.
                        If myGlobalData.vData1.fSetSymbol("."c, 0, 0, vFlagError) Then Exit Sub
                        If myGlobalData.vData1.fSetSymbol("."c, 5, 0, vFlagError) Then Exit Sub
                        'Перевірка 1-го шаблону 
                        fCombination1D(myGlobalData.vData1, myGlobalData.vPosSymbolInLine, n, vFlag)
                        ' vFlag is passed as fCombination1D's error flag and is set to 1 when a
                        ' pattern read fails, which ends the whole scan.
                        If vFlag > 0 Then
                            Exit Sub
                        End If
                    Next
                Next
            Next
        Next
    End Sub
End Class
