' Looks for four-stone threat shapes for both sides on the board grid vpole2 and records each hit
' in shared position tables (suffixes 1, 4, 16, 20, 30, 39, 40, 43, 58, 59) and in the marker
' grids vpole4 and vpole6. fPriv4_Main zeroes the table counters, then runs direction drivers that
' set the shared step vFStep and call a builder for each board cell. A builder writes a pattern
' into vData1, a matching fCombination method walks the board along vFStep comparing each cell
' with it, and on a full match an fIf method appends a row. Shared module state (vvG, vFStep, v1
' to v8, vKol, vNumZ, vData1) carries data between these calls, so the setup calls and scan order
' in fPriv4_Main must be kept. The run ends by setting vFlag and vPozicProtivnik for the caller,
' after a further pass by myShablons_1.
Option Explicit On

Public Class myPriv4

    ''' <summary>
    ''' Helper whose fLoadShablon44 runs last in fPriv4_Main; its vFlag1 and vFlag2 then replace
    ''' this class's own flags.
    ''' </summary>
    Dim e As New myShablons_1
    '========================================================
    Public vFlag As Integer 'для выполнения функции с любого места и выход от начала 
    ''' <summary>
    ''' Set to 1 by fIf4 and fIf4_7 when a hit is recorded for side n = 1, and later overwritten
    ''' with e.vFlag1.
    ''' </summary>
    Dim vFlag1 As Integer 'поиск привилегий
    ''' <summary>
    ''' Set to 1 by fIf4 and fIf4_7 for side n = 2, later overwritten with e.vFlag2; it decides both
    ''' early exits of fPriv4_Main.
    ''' </summary>
    Dim vFlag2 As Integer 'поиск привилегий
    ''' <summary>
    ''' Set only by f4Protivnik_4ZIgrok, when an empty cell stored in table 30 also appears in
    ''' vPozicIgrok1.
    ''' </summary>
    Dim vFlag3 As Integer 'поиск привилегий
    ''' <summary>
    ''' Receives the status of fSetSymbol in the builders; each fCombination method sets it to 0 on
    ''' entry.
    ''' </summary>
    Dim vFlagError As Integer
    ''' <summary>
    ''' Never assigned in this class; the fCombination methods treat a slot whose column 1 equals
    ''' vNull as a plain slot when choosing v2 and the stone cells.
    ''' </summary>
    Dim vNull As Char
    '============================================================

    Public Sub fPriv4_Main()

        ' Runs one full analysis: it resets the flags, scans six-cell fours, then seven-cell 4_7
        ' shapes, then five-cell 4_Z shapes for side 1 (Protivnik) and side 2 (Igrok), and finally
        ' decides the result flags.
        vFlag = 0
        vFlag1 = 0
        vFlag2 = 0
        vFlag3 = 0 'поиск привилегий 


        ' Each fIf method writes at the index held in its counter and then raises it, so these
        ' counters must start at 0 on every run, or new rows would be appended after the previous
        ' run's rows.
        vNumPozicProtivnik1 = 0
        vNumPozicIgrok1 = 0
        vNumPozicProtivnik4 = 0
        vNumPozicIgrok4 = 0

        vNumPozicProtivnik20 = 0
        vNumPozicIgrok20 = 0
        vNumCont4ZProtivnik = 0
        vNumCont4ZIgrok = 0

        vNumPozicProtivnik16 = 0
        vNumPozicIgrok16 = 0

        vNumPozicProtivnik30 = 0
        vNumPozicIgrok30 = 0
        vNumPozicProtivnik33 = 0
        vNumPozicIgrok33 = 0

        vNumPozicProtivnik37 = 0

        vNumPozicProtivnik39 = 0
        vNumPozicIgrok39 = 0

        vNumPozicProtivnik40 = 0
        vNumPozicIgrok40 = 0
        vNumPozicProtivnik43 = 0
        vNumPozicIgrok43 = 0

        vNumPozicProtivnik58 = 0
        vNumPozicIgrok58 = 0
        vNumPozicProtivnik59 = 0
        vNumPozicIgrok59 = 0


        ' The six-cell scans do not use vData1, so they can run before fValues1_4_7 sets the
        ' seven-slot template that the 4_7 builders need.
        fPriv4_M_1() 'Найти шаблон 4
        fPriv4_M_2()

        fValues1_4_7()


        fPriv4_M_7_1()
        fPriv4_M_7_2()


        fPriv4_M_7_3_1()
        fPriv4_M_7_3_2()

        'найти 4_Z________________________
        fValues2_4_Z()

        ' fValues2_4_Z, called just above, switched vData1 to five slots and four combinations;
        ' fShablon4_Z depends on that setup, so these calls must stay after it.
        fPriv4_M_Z_1() 'Шаблон 4_Z
        fPriv4_M_Z_2()


        '--------------------------------------------
        If vFlag1 = 0 And vFlag2 = 1 Then
            vFlag = 2
            vPozicProtivnik = -1
            Exit Sub
        End If

        '--------------------------------------------
        If vFlag1 = 1 And vFlag2 = 1 Then
            vFlag = 2
            vPozicProtivnik = -1
            Exit Sub
        End If
        '--------------------------------------------
        If vFlag1 = 1 And vFlag2 = 0 Then
            ' Reached only when side 1 has a hit and side 2 has none; processing then continues to
            ' the sort and the myShablons_1 pass.
            vFlagProtection = 1
        End If

        ' Sorts only the filled part of each table-1 list (the empty cells written by fIf4Z), from
        ' index 0 up to the current count; with a count of 0 nothing is moved.
        Array.Sort(vPozicProtivnik1, 0, vNumPozicProtivnik1)
        Array.Sort(vPozicIgrok1, 0, vNumPozicIgrok1)

        If vFlagProtection = 1 Then
        End If
        '--------------------------------------------
        e.fLoadShablon44()
        ' The flags from the myShablons_1 pass replace the ones computed above, so only its vFlag2
        ' decides the exit below.
        vFlag1 = e.vFlag1
        vFlag2 = e.vFlag2

        '--------------------------------------------
        If vFlag2 = 1 Then
            vPozicProtivnik = -1
            vFlag = 2
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Searches the rows of vPozicProtivnik30 for one whose column 2 or 3 (the v2 and v3 cells
    ''' stored by fIf4) equals one of the first vNumPozicIgrok1 entries of vPozicIgrok1; the first
    ''' such match, in row order, sets vPozicIgrok to that cell and vFlag3 to 1 and returns at once.
    ''' </summary>
    Private Sub f4Protivnik_4ZIgrok()
        For vvi = 0 To vNumPozicProtivnik30 - 1
            vPos1 = vPozicProtivnik30(vvi, 2)
            vPos2 = vPozicProtivnik30(vvi, 3)
            For vvj = 0 To vNumPozicIgrok1 - 1
                vPos1_1 = vPozicIgrok1(vvj)
                Select Case vPos1_1
                    Case vPos1
                        vPozicIgrok = vPos1_1
                        vFlag3 = 1
                        Exit Sub
                    Case vPos2
                        vPozicIgrok = vPos1_1
                        vFlag3 = 1
                        Exit Sub
                End Select
            Next
        Next
    End Sub

    '============================================================
    'шаблон 4
    Private Sub fShablon4_S(ByVal simvol As Char, ByVal n As Integer)
        ' For each cell vvG = vvj * vSizePole2 + vvi it tests two six-cell windows along vFStep in
        ' which vvG is an empty cell beside three simvol stones: empty, vvG, X, X, X, empty and
        ' empty, X, vvG, X, X, empty, where an empty cell is '.' or 'B'.
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi
                'Find Stroka_every_______________________________________________
                vKol = 0
                v1 = -1
                v2 = -1
                v3 = -1
                ' The first window starts one step before vvG. With vSizePole2 = 15, vFStep = 1
                ' and vvG = 32 it covers cells 31 to 36, and a full match leaves v1 = 31, v3 = 32
                ' and v2 = 36.
                For z = 0 To 5
                    vvL = vvG + (z - 1) * vFStep
                    ' fRez_N sets f.j and f.i from the linear index vvL, and these index vpole2;
                    ' when fZonaPole returns true the walk stops early and vKol stays below 6.
                    f.fRez_N(vSizePole2, vvL)
                    If f2.fZonaPole(f.j, f.i, vFStep, z, 5) Then Exit For
                    s = vpole2(f.j, f.i)
                    If z = 0 And (s = "." Or s = "B") Then
                        vKol += 1
                        v1 = vvL
                    End If
                    If z = 1 And (s = "." Or s = "B") Then
                        vKol += 1
                        v3 = vvL
                    End If
                    If z = 2 And s = simvol Then vKol += 1
                    If z = 3 And s = simvol Then vKol += 1
                    If z = 4 And s = simvol Then vKol += 1
                    If z = 5 And (s = "." Or s = "B") Then
                        vKol += 1
                        v2 = vvL
                    End If
                    ' vKol can only be 0 here when the first cell fails, so this exit skips the
                    ' rest of the window for most start cells; mismatches further on are caught
                    ' only by the vKol = 6 test.
                    If vKol = 0 Then Exit For
                Next
                '-----------------------------------------------------
                If vKol = 6 And vvG >= 0 Then
                    ' fIf4 reads v1, v2 and v3 from this window, so they must already be set when
                    ' it is called; the hit is stored only if fCourseIsResolved accepts vvG for
                    ' side n.
                    If f2.fCourseIsResolved(vvG, n) Then
                        fIf4(n, vvG)
                    End If
                End If
                '--------------------------------------------

                vKol = 0
                v1 = -1
                v2 = -1
                v3 = -1
                ' The second window starts two steps back, which puts vvG at z = 2 between stones.
                ' With the same numbers it covers 30 to 35; v1 and v3 both take cell 30 and v2
                ' takes 35.
                For z = 0 To 5
                    vvL = vvG + (z - 2) * vFStep
                    f.fRez_N(vSizePole2, vvL)
                    If f2.fZonaPole(f.j, f.i, vFStep, z, 5) Then Exit For
                    s = vpole2(f.j, f.i)
                    If z = 0 And (s = "." Or s = "B") Then
                        vKol += 1
                        v1 = vvL
                        v3 = vvL
                    End If
                    If z = 1 And s = simvol Then vKol += 1
                    If z = 2 And (s = "." Or s = "B") Then
                        vKol += 1
                    End If
                    If z = 3 And s = simvol Then vKol += 1
                    If z = 4 And s = simvol Then vKol += 1
                    If z = 5 And (s = "." Or s = "B") Then
                        vKol += 1
                        v2 = vvL
                    End If
                    If vKol = 0 Then Exit For
                Next
                '-----------------------------------------------------
                If vKol = 6 And vvG >= 0 Then
                    If f2.fCourseIsResolved(vvG, n) Then
                        fIf4(n, vvG)
                    End If
                End If
                '--------------------------------------------
            Next
        Next
        '--------------------------------------------
    End Sub
    '==================================================
    Private Sub fValues1_4_7()
        ' Sets seven slots and six combination indexes for the 4_7 builders; because
        ' vPosSymbolInLine is 0, their windows start at vvG itself.
        vNumZ = 7 ' количество символов в строке (пример GunDoc - это 6)
        vData1.fInit2(vNumZ)
        'Следующие параметры - количество символов в строке (пример GunDoc - это 6)
        vNumPosInLine = vNumZ
        'Следующий параметр - количество исключенных вариантов (пример для GunDoc _ это 2)
        vNumCastAwayPosFromALine = 0
        vPosSymbolInLine = 0
        vNumCombinations1 = 6 'количество комбинаций!!!!!
    End Sub
    '----------------------------------------------------
    '=======================================================================
    'шаблон 4_7 (3)______________________________________________

    Public Sub fCombination4_7_2(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        ' Compares the seven cells vvG + (z - vPosSymbolInLine2) * vFStep with slot z of vData,
        ' using column 0 in vWorkChar and column 1 in vWorkChar2; a cell matches when it equals
        ' either one. A failed fGetSymbol sets vFlagError2, which is the caller's vFlag, and
        ' returns at once.
        vFlagError = 0
        'Find Stroka_for_every_simvol______________________________________

        vKol = 0
        s = Nothing
        v1 = -1
        v2 = -1
        v3 = -1
        v4 = -1
        v5 = -1
        v6 = -1
        v7 = -1
        v8 = -1
        For z = 0 To 6
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep

            f.fRez_N(vSizePole2, vvL)
            If f2.fZonaPole(f.j, f.i, vFStep, z, 6) Then Exit For

            '---------------------------------------------
            s = vpole2(f.j, f.i)
            '----------------------------------------------
            If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) Then vFlagError2 = 1 : Exit Sub
            If s = vWorkChar Or s = vWorkChar2 Then
                ' Only slots whose column 0 is '.', '+' or '0' add to vKol, so a match on any
                ' other template symbol cannot count toward the required 7.
                If vWorkChar = "." Or (vWorkChar = "+" Or vWorkChar = "0") Then vKol += 1
                ' While matching, v4, v3 and v5 take the cells at z = 1, 3 and 5, v1 takes the
                ' '.'/'B' slot, v2 takes a plain '.' slot outside z = 1 and 5 (the moving empty),
                ' and v6, v7 and v8 take the first three stone cells in walk order.
                If z >= 0 And z <= 6 Then '----------------------------
                    If z = 3 Then v3 = vvL
                    If z = 1 Then v4 = vvL
                    If z = 5 Then v5 = vvL
                    If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL
                    If vWorkChar = "." And vWorkChar2 = vNull And z <> 1 And z <> 5 Then v2 = vvL
                    If v6 = -1 And (vWorkChar = "+" Or vWorkChar = "0") And vWorkChar2 = vNull Then
                        v6 = vvL
                    Else
                        If v7 = -1 And (vWorkChar = "+" Or vWorkChar = "0") And vWorkChar2 = vNull Then
                            v7 = vvL
                        Else
                            If v8 = -1 And (vWorkChar = "+" Or vWorkChar = "0") And vWorkChar2 = vNull Then v8 = vvL
                        End If
                    End If
                End If '=======================================
            End If
            If vKol = 0 Then Exit For
        Next '=====================================================

        ' A full match with both empties found is routed by the side's stone symbol. And binds
        ' tighter than Or, so the test reads (Igrok = '0' And n = 2) Or (Protivnik = '0' And n =
        ' 1); '0' stones go to table 16 and '+' stones to table 58, both keyed on the B cell v1.
        If vKol = 7 And v1 >= 0 And v2 >= 0 Then

            If Igrok = "0" And n = 2 Or Protivnik = "0" And n = 1 Then
                fIf4_7_2(n, v1)
            End If
            If Igrok = "+" And n = 2 Or Protivnik = "+" And n = 1 Then
                fIf4_7_2_2(n, v1)
            End If

        End If

    End Sub


    Private Sub fShablon4_7_2(ByVal simvol As Char, ByVal n As Integer)
        ' For each start cell it builds templates with the B empty at vPosB (0, 2, 3, 4 or 6),
        ' plain empties at slots 1 and 5, and one more plain empty moved by vPosP3, with simvol on
        ' every other slot; each template is checked with fCombination4_7_2.
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi
                vFlagP3 = 0
                vPosP3 = 0

                For vPosB = 0 To 6
                    vPosP = 0
                    vFlagB = 1
                    ' vPosP3 and vFlagP3 restart for each B position, so the moving empty starts
                    ' again from the first free slot.
                    vPosP3 = 0 '________________________
                    vFlagP3 = 0 '__

                    If vPosB <> 1 And vPosB <> 5 Then
                        ' vvk skips 1 and 5, leaving four templates per B position. Tracing vPosB
                        ' = 0: vvk = 0 picks slot 2 as the first free slot and gives B . . X X .
                        ' X; the steps below then move the empty to 3, 4 and 6, giving B . X . X .
                        ' X, B . X X . . X and B . X X X . .
                        For vvk = 0 To vNumCombinations1 - 1

                            If vvk <> 1 And vvk <> 5 Then
                                vFlagP = 0
                                If vFlagP3 = 1 Then
                                    ' Moves the empty past the fixed slots: from 0 or 4 it jumps
                                    ' two (over 1 or 5), then it steps past vPosB and past 5. For
                                    ' vPosB = 2 the first empty is slot 0; the next is 0 + 2 = 2,
                                    ' which moves to 3 because 2 is the B slot.
                                    If vPosP3 = 0 Or vPosP3 = 4 Then
                                        vPosP3 = vPosP3 + 2 'КОСТЫЛЬ___________КОСТЫЛЬ
                                    Else
                                        vPosP3 = vPosP3 + 1
                                    End If
                                    If vPosP3 = vPosB Then vPosP3 = vPosP3 + 1 'ВТОРОЙ КОСТЫЛЬ
                                    If vPosP3 = 5 Then vPosP3 = vPosP3 + 1
                                End If '-------------------------------------------------
                                vData1.fClearArray(vNumZ)
                                For vvp = 0 To 6
                                    vFlagS = 1
                                    ' Slot roles are given in this priority: the B slot first,
                                    ' then simvol on every remaining slot except 1, 5 and vPosP3,
                                    ' then '.' on 1 and 5, and last '.' on the first slot still
                                    ' unset, which on vvk = 0 also fixes vPosP3.
                                    If vPosB = vvp And vFlagB = 1 And (vvp <> 1 And vvp <> 5) Then
                                        If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                        If vData1.fSetSymbol("B", vvp, 1, vFlagError) Then Exit Sub
                                        vFlagS = 0
                                        vFlagB = 1
                                    End If

                                    If vFlagS = 1 Then
                                        If vPosB <> vvp And vvp <> 1 And vvp <> 5 And vFlagP3 = 1 And vPosP3 <> vvp Then
                                            If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) Then Exit Sub
                                            vFlagS = 0
                                        End If
                                        If vFlagS = 1 And (vvp = 1 Or vvp = 5) Then
                                            If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                            vFlagS = 0
                                        End If

                                        If vFlagS = 1 And vFlagP = 0 Then
                                            If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                            vFlagP = 1
                                            vPosP = vvp
                                            vFlagS = 0
                                            If vFlagP3 = 0 Then vPosP3 = vvp : vFlagP3 = 1
                                        End If
                                    End If
                                Next
                                ' vFlag is the error output here. Once it is above 0 this builder
                                ' stops, and since fPriv4_Main clears it only at the start, each
                                ' later builder that checks vFlag also stops after its first
                                ' check.
                                fCombination4_7_2(vData1, vPosSymbolInLine, n, vFlag)
                                If vFlag > 0 Then Exit Sub
                            End If
                        Next
                    End If
                Next
            Next
        Next
    End Sub

    '=======================================================================

    Public Sub fCombination4_7_3(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        ' Same seven-cell walk as fCombination4_7_2, but for fShablon4_7_3 templates: v1 is the B
        ' cell, v3 the cell at z = 3, and v2 the plain empty outside z = 1, 3 and 5, which is the
        ' other one of slots 2 and 4.
        vFlagError = 0
        'Find Stroka_for_every_simvol______________________________________

        vKol = 0
        s = Nothing
        v1 = -1
        v2 = -1
        v3 = -1

        For z = 0 To 6
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep

            f.fRez_N(vSizePole2, vvL)
            If f2.fZonaPole(f.j, f.i, vFStep, z, 6) Then Exit For

            '---------------------------------------------
            s = vpole2(f.j, f.i)
            '----------------------------------------------
            If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) Then vFlagError2 = 1 : Exit Sub
            If s = vWorkChar Or s = vWorkChar2 Then
                If vWorkChar = "." Or (vWorkChar = "+" Or vWorkChar = "0") Then vKol += 1
                If z >= 0 And z <= 6 Then '----------------------------
                    If z = 3 Then v3 = vvL
                    If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL
                    If vWorkChar = "." And vWorkChar2 = vNull And z <> 1 And z <> 3 And z <> 5 Then v2 = vvL
                End If '=======================================
            End If
            If vKol = 0 Then Exit For
        Next '=====================================================

        If vKol = 7 And v1 >= 0 And v2 >= 0 Then
            ' Recorded only for a side whose stone symbol is '+', into table 59 keyed on v1; the
            ' precedence is the same as in fCombination4_7_2.
            If Igrok = "+" And n = 2 Or Protivnik = "+" And n = 1 Then
                fIf4_7_3(n, v1)
            End If
        End If

    End Sub

    Private Sub fShablon4_7_3(ByVal simvol As Char, ByVal n As Integer)
        ' Builds one template for each B position, and only for vPosB 2 and 4: simvol at slots 0
        ' and 6, '.' at 1, 3 and 5, and '.' at whichever of 2 and 4 is not B. This gives X . B . .
        ' . X and X . . . B . X.
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi
                vFlagP3 = 0
                vPosP3 = 0

                For vPosB = 0 To 6
                    vPosP = 0
                    vFlagB = 1

                    If vPosB <> 0 And vPosB <> 1 And vPosB <> 3 And vPosB <> 5 And vPosB <> 6 Then

                        vFlagP = 0
                        vData1.fClearArray(vNumZ)
                        For vvp = 0 To 6
                            vFlagS = 1
                            If vPosB = vvp And vFlagB = 1 And (vvp = 2 Or vvp = 4) Then
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) Then Exit Sub
                                vFlagS = 0
                                vFlagB = 1
                            End If

                            If vFlagS = 1 Then
                                If vvp = 0 Or vvp = 6 Then
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) Then Exit Sub
                                    vFlagS = 0
                                End If
                                If vFlagS = 1 And (vvp = 1 Or vvp = 3 Or vvp = 5) Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                    vFlagS = 0
                                End If

                                If vFlagS = 1 And vFlagP = 0 Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                    vFlagP = 1
                                    vPosP = vvp
                                    vFlagS = 0
                                End If
                            End If
                        Next
                        fCombination4_7_3(vData1, vPosSymbolInLine, n, vFlag)
                        If vFlag > 0 Then Exit Sub

                    End If
                Next
            Next
        Next
    End Sub

    '=======================================================================
    'шаблон 4_7 ']
    Public Sub fCombination4_7(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        ' Walks the seven cells against an fShablon4_7 template: v1 takes the B empty, v3 the cell
        ' at z = 1 and v2 the cell at z = 5.
        vFlagError = 0
        'Find Stroka_for_every_simvol______________________________________

        vKol = 0
        s = Nothing
        v1 = -1
        v2 = -1
        v3 = -1

        For z = 0 To 6
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep

            f.fRez_N(vSizePole2, vvL)
            If f2.fZonaPole(f.j, f.i, vFStep, z, 6) Then Exit For

            '---------------------------------------------
            s = vpole2(f.j, f.i)
            '----------------------------------------------
            If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) Then vFlagError2 = 1 : Exit Sub
            If s = vWorkChar Or s = vWorkChar2 Then
                If vWorkChar = "." Or (vWorkChar = "+" Or vWorkChar = "0") Then vKol += 1
                If z >= 0 And z <= 6 Then '----------------------------
                    If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL
                    If z = 1 Then v3 = vvL
                    If z = 5 Then v2 = vvL
                End If '=======================================

            End If
            If vKol = 0 Then Exit For
        Next '=====================================================
        ' Both records use the same v1 under the same condition. fIf4 stores the empties at z = 5
        ' and z = 1 as v2 and v3 in table 30.
        If vKol = 7 And v1 >= 0 Then
            If f2.fCourseIsResolved(v1, n) Then
                fIf4(n, v1)
            End If
        End If
        If vKol = 7 And v1 >= 0 Then
            If f2.fCourseIsResolved(v1, n) Then
                fIf4_7(n, v1)
            End If
        End If

    End Sub

    Private Sub fShablon4_7(ByVal simvol As Char, ByVal n As Integer)
        ' Builds one template for each B position 0, 2, 3, 4 and 6, with '.' at slots 1 and 5 and
        ' simvol on every other slot: vPosB = 0 gives B . X X X . X and vPosB = 3 gives X . X B X
        ' . X.
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi

                For vPosB = 0 To 6
                    vFlagB = 1
                    If vPosB <> 1 And vPosB <> 5 Then
                        vData1.fClearArray(vNumZ)
                        For vvp = 0 To 6
                            vFlagS = 1
                            If vPosB = vvp And vFlagB = 1 And (vvp <> 1 And vvp <> 5) Then
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) Then Exit Sub
                                vFlagS = 0
                                vFlagB = 1
                            End If

                            If vFlagS = 1 Then
                                ' vFlagB is set to 1 before each template, so this branch fills
                                ' every slot outside B, 1 and 5 with simvol.
                                If vFlagB = 1 And (vvp <> 1 And vvp <> 5) Then '_____________________
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) Then Exit Sub
                                    vFlagS = 0
                                End If
                                If vFlagS = 1 And (vvp = 1 Or vvp = 5) Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                    vFlagS = 0
                                End If

                            End If
                        Next
                        fCombination4_7(vData1, vPosSymbolInLine, n, vFlag)
                        If vFlag > 0 Then Exit Sub
                    End If
                Next
            Next
        Next
    End Sub

    '=======================================================================

    '============================================================
    'шаблон 4_Z
    '=======================================================================
    '1_Найти все пустые максимальные участки от 5 клеток
    '2_Найди количество заполненных клеток. кол = 5
    '3_Проанализировать все курсы
    '-------------------------------------------------------
    Private Sub fValues2_4_Z()
        ' Switches the shared template to five slots with four combinations per B position for the
        ' 4_Z builder, and re-initialises vData1 to that size.
        vNumZ = 5 'Следующий параметр - количество символов в строке
        vData1.fInit2(vNumZ)
        vNumPosInLine = vNumZ
        vNumCastAwayPosFromALine = 0 'Следующий параметр - количество исключенных вариантов (пример для GunDoc _ это 2)
        vNumCombinations1 = 4
        vPosSymbolInLine = 0

    End Sub
    '---------------------------------------------------------------------

    Public Sub fCombination4_Z(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        ' Walks five cells vvG + (z - vPosSymbolInLine2) * vFStep against an fShablon4_Z template.
        ' v1 takes the B empty, v2 the plain empty, and v3, v4 and v5 the stone cells in walk
        ' order.
        vFlagError = 0

        vKol = 0
        s = Nothing
        v1 = -1
        v2 = -1
        v3 = -1
        v4 = -1
        v5 = -1

        For z = 0 To 4
            vvL = vvG + (z - vPosSymbolInLine2) * vFStep

            f.fRez_N(vSizePole2, vvL)
            If f2.fZonaPole(f.j, f.i, vFStep, z, 4) Then Exit For

            '---------------------------------------------
            s = vpole2(f.j, f.i)
            '----------------------------------------------
            If vData.fGetSymbol(vWorkChar, z, 0, vFlagError2) Or vData.fGetSymbol(vWorkChar2, z, 1, vFlagError2) Then vFlagError2 = 1 : Exit Sub
            If s = vWorkChar Or s = vWorkChar2 Then
                If vWorkChar = "." Or vWorkChar = "+" Or vWorkChar = "0" Then vKol += 1
                If z >= 0 And z <= 4 Then '----------------------------
                    If vWorkChar = "." And vWorkChar2 = "B" Then v1 = vvL 'курс четной ячейки
                    If vWorkChar = "." And vWorkChar2 = vNull Then v2 = vvL 'курс нечетной ячейки
                    If (vWorkChar = "+" Or vWorkChar = "0") And vWorkChar2 = vNull Then
                        If v3 = -1 Then
                            v3 = vvL
                        Else
                            If v4 = -1 Then
                                v4 = vvL
                            Else
                                If v5 = -1 Then
                                    v5 = vvL
                                Else
                                End If
                            End If
                        End If
                    End If
                End If '=======================================
            End If
            If vKol = 0 Then Exit For
        Next '=====================================================
        ' On a full match where both empties pass fCourseIsResolved_2 for side n, or for side 1
        ' whenever its symbol is '0', the five cells are stamped with a new group number. The
        ' counter is raised first, so all five share it; for example, the first group for side 1
        ' gets 1 in vpole6_1.
        If vKol = 5 And v1 >= 0 And v2 >= 0 Then
            If (f2.fCourseIsResolved_2(v1, n) And f2.fCourseIsResolved_2(v2, n)) Or (Protivnik = "0" And n = 1) Then
                vCont = 1
                If n = 1 Then vNumCont4ZProtivnik += 1
                If n = 2 Then vNumCont4ZIgrok += 1
                ' The two calls mark both empties, each one paired with the other; only the call
                ' with v1 first writes a table-20 row.
                fIf4Z(n, v1, v2) 'курс 0 присваивается позиции 1-курс 0
                fIf4Z(n, v2, v1) 'курс 0 присваивается позиции 2-курс 0
                fIf4Z_Symbol(n, v3)
                fIf4Z_Symbol(n, v4)
                fIf4Z_Symbol(n, v5)
                vCont = 0
            End If
            ' Apart from the group stamp, each empty that fails fCourseIsResolved_2 goes to table
            ' 43, with the other empty as its partner.
            If f2.fCourseIsResolved_2(v1, n) = False Then fIf4_43(n, v1, v2)
            If f2.fCourseIsResolved_2(v2, n) = False Then fIf4_43(n, v2, v1)

            ' For '+' stones only: when one empty passes and the other fails with an
            ' fNumClosedCages string of '4', table 40 gets the passing cell with the failing one
            ' as its partner.
            If n = 1 And Protivnik = "+" Or n = 2 And Igrok = "+" Then
                If f2.fCourseIsResolved_2(v1, n) And f2.fCourseIsResolved_2(v2, n) = False And f2.fNumClosedCages(v2) = "4" Then fIf4_40(n, v1, v2)

                If f2.fCourseIsResolved_2(v1, n) = False And f2.fCourseIsResolved_2(v2, n) And f2.fNumClosedCages(v1) = "4" Then fIf4_40(n, v2, v1)
            End If
        End If
    End Sub

    Private Sub fShablon4_Z(ByVal simvol As Char, ByVal n As Integer)
        ' For each B position 0 to 4, the four vvk templates put the single plain empty on each of
        ' the other four slots in ascending order, with simvol on the rest. For vPosB = 2 they are
        ' . X B X X, X . B X X, X X B . X and X X B X .
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvG = vvj * vSizePole2 + vvi


                vFlagB = 0 'флаг в=1, значит в-ячейка присутствует на пути хождения
                vPosB = 0
                vFlagS = 0 'флаг в=0, значит в-ячейка присутствует на пути хождения
                vPosS = 0
                vFlagP = 0
                vPosP = 0
                vFlagP3 = 0
                vPosP3 = 0

                ' vPosP3 holds the last slot that got the plain empty, and a slot takes it only if
                ' it lies after vPosP3. On the first template (vFlagP3 = 0) the vPosP = 0 clause
                ' lets the first non-B slot, even slot 0, take it.
                For vPosB = 0 To 4
                    vPosP = 0 '_______________________________
                    vFlagP3 = 0
                    vPosP3 = 0
                    For vvk = 0 To vNumCombinations1 - 1
                        vFlagP = 0 'новая линия 
                        ' vFlagB is cleared for each template, so the B check fires once, at
                        ' vPosB.
                        vFlagB = 0 'новая линия

                        vData1.fClearArray(vNumZ)
                        For vvp = 0 To 4
                            vFlagS = 1 'флаг за DataZ(i)
                            If vPosB = vvp And vFlagB = 0 Then
                                If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                If vData1.fSetSymbol("B", vvp, 1, vFlagError) Then Exit Sub
                                vFlagS = 0
                                vFlagB = 1 'b-является. обнаружена черная ячейка
                            End If

                            If vFlagS = 1 Then
                                If vFlagP = 0 And (vFlagP3 = 0 And (vPosP < vvp Or vPosP = 0) Or vFlagP3 = 1 And vPosP3 < vvp) Then
                                    If vData1.fSetSymbol(".", vvp, 0, vFlagError) Then Exit Sub
                                    vFlagP = 1
                                    vPosP = vvp
                                    vFlagS = 0
                                    vFlagP3 = 1
                                    vPosP3 = vvp
                                End If
                                If vFlagS = 1 Then
                                    If vData1.fSetSymbol(simvol, vvp, 0, vFlagError) Then Exit Sub
                                    vFlagS = 0
                                End If

                            End If
                        Next
                        fCombination4_Z(vData1, vPosSymbolInLine, n, vFlag)
                        If vFlag > 0 Then Exit Sub
                    Next
                Next
            Next
        Next
    End Sub

    Private Sub fIf4(ByVal n As Integer, ByVal k As Integer)
        ' Records a four on empty cell k for side n, using v1, v2 and v3 left by the calling scan.
        ' Side 1 also sets vPozicProtivnik, passes k, v2 and v3 to f2.fAddElMass37, and appends k
        ' to table 4 and the row (k, v1, v2, v3) to table 30. Side 2 does the same on its own
        ' tables without fAddElMass37.
        If n = 1 Then
            vPozicProtivnik = k
            vFlag1 = 1 'поиск привилегии красные
            vPozicProtivnik4(vNumPozicProtivnik4) = k
            vNumPozicProtivnik4 = vNumPozicProtivnik4 + 1
            f2.fAddElMass37(k, 0)
            f2.fAddElMass37(v2, 0)
            f2.fAddElMass37(v3, 0)
            'тест___________________________________
            vPozicProtivnik30(vNumPozicProtivnik30, 0) = k
            vPozicProtivnik30(vNumPozicProtivnik30, 1) = v1
            vPozicProtivnik30(vNumPozicProtivnik30, 2) = v2
            vPozicProtivnik30(vNumPozicProtivnik30, 3) = v3
            vNumPozicProtivnik30 = vNumPozicProtivnik30 + 1
        End If

        If n = 2 Then
            vPozicIgrok = k
            vFlag2 = 1 'поиск привилегии белые
            vPozicIgrok4(vNumPozicIgrok4) = k
            vNumPozicIgrok4 = vNumPozicIgrok4 + 1

            vPozicIgrok30(vNumPozicIgrok30, 0) = k
            vPozicIgrok30(vNumPozicIgrok30, 1) = v1
            vPozicIgrok30(vNumPozicIgrok30, 2) = v2
            vPozicIgrok30(vNumPozicIgrok30, 3) = v3
            vNumPozicIgrok30 = vNumPozicIgrok30 + 1
        End If
    End Sub

    Private Sub fIf4_7(ByVal n As Integer, ByVal k As Integer)
        ' Appends k to table 39 for side n and sets that side's position and flag. Both guards are
        ' tested whatever n is, so once either count exceeds BLOCK_SIZE neither side records here.
        If vNumPozicIgrok39 > BLOCK_SIZE Then Exit Sub
        If vNumPozicProtivnik39 > BLOCK_SIZE Then Exit Sub
        If n = 1 Then
            vPozicProtivnik = k
            vFlag1 = 1 'поиск привилегии красные
            vPozicProtivnik39(vNumPozicProtivnik39) = k
            vNumPozicProtivnik39 = vNumPozicProtivnik39 + 1
        End If

        If n = 2 Then
            vPozicIgrok = k
            vFlag2 = 1 'поиск привилегии белые
            vPozicIgrok39(vNumPozicIgrok39) = k
            vNumPozicIgrok39 = vNumPozicIgrok39 + 1
        End If
    End Sub

    Private Sub fIf4_7_2(ByVal n As Integer, ByVal k As Integer)
        ' Appends an eight-column row to table 16: the B cell k, the plain empty v2, the cells at
        ' z = 3, 1 and 5 (v3, v4, v5), then the stone cells v6 to v8 from fCombination4_7_2.
        If n = 1 Then
            vPozicProtivnik16(vNumPozicProtivnik16, 0) = k
            vPozicProtivnik16(vNumPozicProtivnik16, 1) = v2
            vPozicProtivnik16(vNumPozicProtivnik16, 2) = v3
            vPozicProtivnik16(vNumPozicProtivnik16, 3) = v4
            vPozicProtivnik16(vNumPozicProtivnik16, 4) = v5
            vPozicProtivnik16(vNumPozicProtivnik16, 5) = v6
            vPozicProtivnik16(vNumPozicProtivnik16, 6) = v7
            vPozicProtivnik16(vNumPozicProtivnik16, 7) = v8
            vNumPozicProtivnik16 = vNumPozicProtivnik16 + 1
        End If

        If n = 2 Then
            vPozicIgrok16(vNumPozicIgrok16, 0) = k
            vPozicIgrok16(vNumPozicIgrok16, 1) = v2
            vPozicIgrok16(vNumPozicIgrok16, 2) = v3
            vPozicIgrok16(vNumPozicIgrok16, 3) = v4
            vPozicIgrok16(vNumPozicIgrok16, 4) = v5
            vPozicIgrok16(vNumPozicIgrok16, 5) = v6
            vPozicIgrok16(vNumPozicIgrok16, 6) = v7
            vPozicIgrok16(vNumPozicIgrok16, 7) = v8
            vNumPozicIgrok16 = vNumPozicIgrok16 + 1

        End If
    End Sub


    Private Sub fIf4_7_3(ByVal n As Integer, ByVal k As Integer)
        ' Table 59 row: the B cell k, the other empty v2 and the middle cell v3 at z = 3.
        If n = 1 Then
            vPozicProtivnik59(vNumPozicProtivnik59, 0) = k
            vPozicProtivnik59(vNumPozicProtivnik59, 1) = v2
            vPozicProtivnik59(vNumPozicProtivnik59, 2) = v3
            vNumPozicProtivnik59 = vNumPozicProtivnik59 + 1
        End If

        If n = 2 Then
            vPozicIgrok59(vNumPozicIgrok59, 0) = k
            vPozicIgrok59(vNumPozicIgrok59, 1) = v2
            vPozicIgrok59(vNumPozicIgrok59, 2) = v3
            vNumPozicIgrok59 = vNumPozicIgrok59 + 1
        End If
    End Sub

    Private Sub fIf4_7_2_2(ByVal n As Integer, ByVal k As Integer)
        ' Table 58 keeps only the B cell k and the z = 3 cell v3, for sides whose stones are '+'.
        If n = 1 Then
            vPozicProtivnik58(vNumPozicProtivnik58, 0) = k
            vPozicProtivnik58(vNumPozicProtivnik58, 1) = v3
            vNumPozicProtivnik58 = vNumPozicProtivnik58 + 1
        End If

        If n = 2 Then
            vPozicIgrok58(vNumPozicIgrok58, 0) = k
            vPozicIgrok58(vNumPozicIgrok58, 1) = v3
            vNumPozicIgrok58 = vNumPozicIgrok58 + 1
        End If
    End Sub

    Private Sub fIf4Z_Symbol(ByVal n As Integer, ByVal k1 As Integer)
        '--------------------------------------------
        If n = 1 Then
            f.fRez_N(vSizePole2, k1) '_______________________________
            If vCont = 1 Then vpole6_1(f.j, f.i) = vNumCont4ZProtivnik
        End If
        '--------------------------------------------
        If n = 2 Then
            f.fRez_N(vSizePole2, k1) '_______________________________
            If vCont = 1 Then vpole6_2(f.j, f.i) = vNumCont4ZIgrok
        End If
        '--------------------------------------------
    End Sub

    Private Sub fIf4Z(ByVal n As Integer, ByVal k1 As Integer, ByVal k2 As Integer)
        '--------------------------------------------
        If n = 1 Then
            ' Marks empty k1 of a 4_Z match for side n, unless fCheck2PosInMass41 finds the pair
            ' (k1, k2) in table 41. It writes 'B' into vpole4_1 or vpole4_2, stamps the group
            ' number and appends k1 to table 1.
            If f2.fCheck2PosInMass41(vPozicProtivnik41, vNumPozicProtivnik41, k1, k2) Then Exit Sub
            f.fRez_N(vSizePole2, k1) '_______________________________
            vpole4_1(f.j, f.i) = "B"
            If vCont = 1 Then vpole6_1(f.j, f.i) = vNumCont4ZProtivnik
            'тест
            vPozicProtivnik1(vNumPozicProtivnik1) = k1
            vNumPozicProtivnik1 = vNumPozicProtivnik1 + 1
            ' Only the call with k1 = v1 gets past this test, so each match adds one table-20 row:
            ' B cell, plain empty, group number and the three stone cells.
            If k1 <> v2 Then '----------------------------------------------------------
                vPozicProtivnik20(vNumPozicProtivnik20, 0) = k1
                vPozicProtivnik20(vNumPozicProtivnik20, 1) = k2
                ' This reads back the group number just stamped at k1 when vCont is 1; otherwise
                ' it takes whatever that cell already held.
                vPozicProtivnik20(vNumPozicProtivnik20, 2) = vpole6_1(f.j, f.i) '___________________
                vPozicProtivnik20(vNumPozicProtivnik20, 3) = v3
                vPozicProtivnik20(vNumPozicProtivnik20, 4) = v4
                vPozicProtivnik20(vNumPozicProtivnik20, 5) = v5

                vNumPozicProtivnik20 = vNumPozicProtivnik20 + 1
            End If '------------------------------------------------------------------------------
        End If
        '--------------------------------------------
        If n = 2 Then
            If f2.fCheck2PosInMass41(vPozicIgrok41, vNumPozicIgrok41, k1, k2) Then Exit Sub
            f.fRez_N(vSizePole2, k1) '_______________________________
            vpole4_2(f.j, f.i) = "B"
            If vCont = 1 Then vpole6_2(f.j, f.i) = vNumCont4ZIgrok
            'тест
            vPozicIgrok1(vNumPozicIgrok1) = k1
            vNumPozicIgrok1 = vNumPozicIgrok1 + 1
            If k1 <> v2 Then '----------------------------------------------------------
                vPozicIgrok20(vNumPozicIgrok20, 0) = k1
                vPozicIgrok20(vNumPozicIgrok20, 1) = k2
                vPozicIgrok20(vNumPozicIgrok20, 2) = vpole6_2(f.j, f.i) '___________________
                vPozicIgrok20(vNumPozicIgrok20, 3) = v3
                vPozicIgrok20(vNumPozicIgrok20, 4) = v4
                vPozicIgrok20(vNumPozicIgrok20, 5) = v5

                vNumPozicIgrok20 = vNumPozicIgrok20 + 1
            End If '------------------------------------------------------------------------------
        End If
        '--------------------------------------------
    End Sub

    Private Sub fIf4_40(ByVal n As Integer, ByVal k As Integer, ByVal k2 As Integer)
        ' Stores (k, k2) in table 40 for side n; as in fIf4_7, a count above BLOCK_SIZE on either
        ' side blocks both sides.
        If vNumPozicIgrok40 > BLOCK_SIZE Then Exit Sub
        If vNumPozicProtivnik40 > BLOCK_SIZE Then Exit Sub
        If n = 1 Then
            vPozicProtivnik40(vNumPozicProtivnik40, 0) = k
            vPozicProtivnik40(vNumPozicProtivnik40, 1) = k2
            vNumPozicProtivnik40 = vNumPozicProtivnik40 + 1
        End If

        If n = 2 Then
            vPozicIgrok40(vNumPozicIgrok40, 0) = k
            vPozicIgrok40(vNumPozicIgrok40, 1) = k2
            vNumPozicIgrok40 = vNumPozicIgrok40 + 1
        End If
    End Sub

    Private Sub fIf4_43(ByVal n As Integer, ByVal k As Integer, ByVal k2 As Integer)
        ' Stores the unresolved empty k and its partner k2 in table 43, with the same shared
        ' BLOCK_SIZE guard as fIf4_40.
        If vNumPozicIgrok43 > BLOCK_SIZE Then Exit Sub
        If vNumPozicProtivnik43 > BLOCK_SIZE Then Exit Sub
        If n = 1 Then
            vPozicProtivnik43(vNumPozicProtivnik43, 0) = k
            vPozicProtivnik43(vNumPozicProtivnik43, 1) = k2
            vNumPozicProtivnik43 = vNumPozicProtivnik43 + 1
        End If

        If n = 2 Then
            vPozicIgrok43(vNumPozicIgrok43, 0) = k
            vPozicIgrok43(vNumPozicIgrok43, 1) = k2
            vNumPozicIgrok43 = vNumPozicIgrok43 + 1
        End If
    End Sub

    '============================================================
    'шаблон 4
    Private Sub fPriv4_M_1()
        ' Runs the six-cell scan for side 1 in all eight directions, with vFStep = vSizePole2 * vj
        ' + vi; with vSizePole2 = 15 the steps are -16, -15, -14, -1, 1, 14, 15 and 16. Both
        ' senses of each line are needed because the windows are not mirror images: reversing E E
        ' X X X E gives E X X X E E, which neither window tests.
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then
                Else
                    vFStep = vSizePole2 * vj + vi
                    fShablon4_S(Protivnik, 1)
                End If
            Next
        Next
    End Sub
    '============================================================
    'шаблон 4
    Private Sub fPriv4_M_2()
        ' Same eight-direction six-cell scan for side 2, with Igrok as the stone symbol.
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then
                Else
                    vFStep = vSizePole2 * vj + vi
                    fShablon4_S(Igrok, 2)
                End If
            Next
        Next
    End Sub

    '============================================================
    'шаблон 4
    Private Sub fPriv4_M_7_1()
        ' Only zero or negative steps reach the builders: -vSizePole2 - 1, -vSizePole2,
        ' -vSizePole2 + 1 and -1, one for each line axis. The windows then run backwards from vvG;
        ' with step -1 and vvG = 20 they cover cells 20 down to 14.
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then '------------------------
                Else
                    vFStep = vSizePole2 * vj + vi
                    If vFStep > 0 Then
                    Else
                        fShablon4_7(Protivnik, 1)

                        fShablon4_7_2(Protivnik, 1)
                    End If
                End If '------------------------------------------
            Next
        Next
    End Sub

    ''' <summary>
    ''' Side 2 version of fPriv4_M_7_1, with the same four non-positive steps and the same two
    ''' builders in the same order.
    ''' </summary>
    Private Sub fPriv4_M_7_2()
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then '------------------------
                Else
                    vFStep = vSizePole2 * vj + vi
                    If vFStep > 0 Then
                    Else
                        fShablon4_7(Igrok, 2)

                        fShablon4_7_2(Igrok, 2)
                    End If
                End If '------------------------------------------
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs fShablon4_7_3 for side 1 on the four non-positive steps; the seven-slot setup from
    ''' fValues1_4_7 is still active because fValues2_4_Z runs only after these calls.
    ''' </summary>
    Private Sub fPriv4_M_7_3_1()
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then '------------------------
                Else
                    vFStep = vSizePole2 * vj + vi
                    If vFStep > 0 Then
                    Else
                        fShablon4_7_3(Protivnik, 1)
                    End If
                End If '------------------------------------------
            Next
        Next
    End Sub

    Private Sub fPriv4_M_7_3_2()
        ' Side 2 version of fPriv4_M_7_3_1; it also needs the seven-slot setup, since the 4_7_3
        ' templates address slots 0 to 6.
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then '------------------------
                Else
                    vFStep = vSizePole2 * vj + vi
                    If vFStep > 0 Then
                    Else
                        fShablon4_7_3(Igrok, 2)
                    End If
                End If '------------------------------------------
            Next
        Next
    End Sub


    '============================================================
    'шаблон 4_Z
    Private Sub fPriv4_M_Z_1()
        ' Runs the 4_Z scan for side 1 on the four non-positive steps, using the five-slot
        ' template and four combinations set by fValues2_4_Z.
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then
                Else
                    vFStep = vSizePole2 * vj + vi
                    If vFStep > 0 Then
                    Else
                        fShablon4_Z(Protivnik, 1)
                    End If
                End If '------------------------------------------
            Next
        Next
    End Sub

    Private Sub fPriv4_M_Z_2()
        ' Side 2 version of the 4_Z scan; its group stamps go to vpole6_2 and its counter is
        ' vNumCont4ZIgrok, both reset in fPriv4_Main.
        For vj = -1 To 1
            For vi = -1 To 1
                If vj = 0 And vi = 0 Then
                Else
                    vFStep = vSizePole2 * vj + vi
                    If vFStep > 0 Then
                    Else
                        fShablon4_Z(Igrok, 2)

                    End If
                End If '------------------------------------------
            Next
        Next
    End Sub


End Class
'===============================================================================
