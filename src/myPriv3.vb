''' <summary>
''' Scans the square grid vpole2 around each cell and along each step direction for two families of
''' line patterns, for Protivnik (n=1) and Igrok (n=2), and records where they match into lists and
''' marker grids in myGlobalData. It then combines those results with follow-up calls on e into one
''' code in vFlag. fPriv3_Main drives the work: it zeroes the list counts, then runs the six-cell 3D
''' patterns with vFlagProgon=1, then the five-cell 3_Z patterns, then the 3D patterns again with
''' vFlagProgon=0, so each later pass reads marks (vpole3, vpole7) that an earlier one wrote. For
''' each cell and direction, dShablon3D and dShablon3_Z build candidate patterns in
''' myGlobalData.vData1 and hand each one to fCombination3D or fCombination3_Z. These walk the line,
''' collect cell indices into myGlobalData.v1..v15 and, on a full match, call the fIf3* recorders.
''' All state, the loop counters included, lives in shared myGlobalData fields, so the call order
''' must stay as it is.
''' </summary>
Public Class myPriv3
    'Т3
    Dim e As New s0001.myShablons_1
    ''' <summary>
    ''' Result code of fPriv3_Main, set on each of its exits; during the scans it also serves as the
    ''' ByRef error flag passed into fCombination3D and fCombination3_Z.
    ''' </summary>
    Public vFlag As Integer
    ''' <summary>
    ''' vFlag1 and vFlag2 copy e's flags after fLoadShablon43 and fLoadShablon33; vFlag3 takes
    ''' e.vFlag2 after the second fLoadShablon322 run.
    ''' </summary>
    Dim vFlag1, vFlag2, vFlag3 As Integer
    Dim vFlag2_1, vFlag2_2 As Integer
    ''' <summary>
    ''' Error flag handed to vData1.fSetSymbol while patterns are built; the scan is stopped by a
    ''' True result from that call, not by reading this field.
    ''' </summary>
    Dim vFlagError As Integer

    ''' <summary>
    ''' Gives its result only through vFlag and the myGlobalData fields it sets (vPozicProtivnik,
    ''' vPozicIgrok, vPozicProtivnikZ and the lists), so callers read those after the call.
    ''' </summary>
    Public Sub fPriv3_Main()
        ' vFlag doubles as the error flag the scans receive ByRef, so it must be 0 before they
        ' start, or dShablon3D and dShablon3_Z would stop after their first combination.
        vFlag = 0
        vFlag1 = 0
        vFlag2 = 0 : vFlag3 = 0 : vFlag2_1 = 0 : vFlag2_2 = 0
        ' Every list below is appended at the index held in its count, so zeroing a count empties
        ' that list for this call; old values past the count stay in the arrays and must not be
        ' read.
        myGlobalData.vNumPozicIgrok2 = 0 : myGlobalData.vNumPozicProtivnik2 = 0 : myGlobalData.vNumPozicProtivnik7 = 0 : myGlobalData.vNumPozicIgrok7 = 0 : myGlobalData.vNumPozicProtivnik8 = 0 : myGlobalData.vNumPozicIgrok8 = 0 : myGlobalData.vNumPozicProtivnik9 = 0 : myGlobalData.vNumPozicIgrok9 = 0 'обнуление всех индикаторов
        myGlobalData.vNumPozicProtivnik3 = 0 : myGlobalData.vNumPozicIgrok3 = 0
        myGlobalData.vNumPozicProtivnik22 = 0 : myGlobalData.vNumPozicIgrok22 = 0
        myGlobalData.vNumPozicProtivnik23 = 0 : myGlobalData.vNumPozicIgrok23 = 0
        myGlobalData.vNumPozicProtivnik17 = 0 : myGlobalData.vNumPozicIgrok17 = 0
        myGlobalData.vNumPozicProtivnik24 = 0 : myGlobalData.vNumPozicIgrok24 = 0
        ' Chain counters: the 3D pass increments before writing, so its first chain is numbered 1,
        ' while the 3_Z pass writes first and increments after, so its first chain is numbered 0.
        myGlobalData.vNumCont3Protivnik = 0
        myGlobalData.vNumCont3Igrok = 0
        myGlobalData.vNumCont3ZProtivnik = 0
        myGlobalData.vNumCont3ZIgrok = 0
        myGlobalData.vNumPozicProtivnik26 = 0
        myGlobalData.vNumPozicIgrok26 = 0
        myGlobalData.vNumPozicProtivnik27 = 0
        myGlobalData.vNumPozicIgrok27 = 0
        myGlobalData.vNumPozicProtivnik34 = 0
        myGlobalData.vNumPozicIgrok34 = 0

        myGlobalData.vNumPozicProtivnik35 = 0
        myGlobalData.vNumPozicIgrok35 = 0
        myGlobalData.vNumPozicProtivnik36 = 0
        myGlobalData.vNumPozicIgrok36 = 0
        myGlobalData.vNumPozicProtivnik38 = 0
        myGlobalData.vNumPozicIgrok38 = 0

        myGlobalData.vNumPozicProtivnik42 = 0

        ' Pass 1: with vFlagProgon=1, fCombination3D records full matches into lists 2, 24, 34 and
        ' 9 and writes the S and B marks into vpole3 that the 3_Z pass reads through s2 and
        ' fIf3Z_8.
        myGlobalData.vFlagProgon = 1
        fValues1_3D()
        fPriv3_M_1_1()
        fPriv3_M_1_2()

        ' Pass 2 scans only the four non-positive step directions with five-cell patterns and
        ' numbers chains in vpole7_1 and vpole7_2 through fIf3Z_Symbol and fIf3ZCont.
        myGlobalData.vFlagProgon = 0
        fValues2_3_Z()
        fPriv3_M_2_1()
        fPriv3_M_2_2()

        ' Pass 3 repeats the 3D scan with vFlagProgon=0, so fCombination3D skips the pass-1
        ' recording and instead reads vpole7, filled in pass 2, as vNumL to feed fIf3NL; run
        ' before pass 2 it would not see this call's chain numbers.
        fValues1_3D()
        fPriv3_M_1_1()
        fPriv3_M_1_2()


        'Sort
        Array.Sort(myGlobalData.vPozicProtivnik2, 0, myGlobalData.vNumPozicProtivnik2)
        ' Array.Sort with an index and a length orders only the first count entries ascending, and
        ' a count of 0 moves nothing; only lists 2, 7, 8 and 9 are sorted, and the other lists
        ' keep the order in which matches were found.
        Array.Sort(myGlobalData.vPozicIgrok2, 0, myGlobalData.vNumPozicIgrok2)
        Array.Sort(myGlobalData.vPozicProtivnik7, 0, myGlobalData.vNumPozicProtivnik7)
        Array.Sort(myGlobalData.vPozicIgrok7, 0, myGlobalData.vNumPozicIgrok7)
        Array.Sort(myGlobalData.vPozicProtivnik8, 0, myGlobalData.vNumPozicProtivnik8)
        Array.Sort(myGlobalData.vPozicIgrok8, 0, myGlobalData.vNumPozicIgrok8)
        Array.Sort(myGlobalData.vPozicProtivnik9, 0, myGlobalData.vNumPozicProtivnik9)
        Array.Sort(myGlobalData.vPozicIgrok9, 0, myGlobalData.vNumPozicIgrok9)

        ' Cleared before fLoadShablon43, so the vPozicProtivnik >= 0 test below reflects only what
        ' is left there after this point.
        myGlobalData.vPozicProtivnik = -1

        ' The pair e.vFlag1/e.vFlag2 read after this call selects the outcome: (0,0) with a
        ' position saves it in vPozicProtivnikZ and goes on, (1,0) ends with vFlag=1, any vFlag2=1
        ' ends with vFlag=2, and every other case falls through to fLoadShablon33.
        e.fLoadShablon43()

        ' With vFlagProtection=1 the flags of e are ignored here and control goes straight on; the
        ' check after fLoadShablon33 follows the same rule.
        If myGlobalData.vFlagProtection = 1 Then
        Else
            vFlag1 = e.vFlag1
            vFlag2 = e.vFlag2

            ' Example: flags (0,0) with vPozicProtivnik=40 store 40 in vPozicProtivnikZ, which the
            ' branch after fLoadShablon33 may later hand back as vPozicProtivnik.
            If vFlag1 = 0 And vFlag2 = 0 And myGlobalData.vPozicProtivnik >= 0 Then
                myGlobalData.vPozicProtivnikZ = myGlobalData.vPozicProtivnik
            End If

            ' Clears vPozicIgrok and reports code 1; vPozicProtivnik keeps whatever fLoadShablon43
            ' left in it.
            If vFlag1 = 1 And vFlag2 = 0 Then
                myGlobalData.vPozicIgrok = -1
                vFlag = 1
                Exit Sub
            End If

            ' Reached for vFlag2=1 whatever vFlag1 is, because the (1,0) case has already
            ' returned; vPozicProtivnik is cleared and the code is 2.
            If vFlag2 = 1 Then
                myGlobalData.vPozicProtivnik = -1
                vFlag = 2
                Exit Sub
            End If
        End If

        ' This second result pair is read only when Igrok is "0"; for any other Igrok the flags
        ' from this call are not consulted and control reaches fLoadShablon322.
        e.fLoadShablon33()
        If myGlobalData.vFlagProtection = 1 Then
        Else
            If myGlobalData.Igrok = "0" Then
                vFlag1 = e.vFlag1
                vFlag2 = e.vFlag2

                ' Taken only when a position was saved in the fLoadShablon43 step; the result of
                ' fZeroZ then decides between code 3 and handing back the saved position.
                If vFlag1 = 1 And vFlag2 = 0 And myGlobalData.vPozicProtivnikZ >= 0 Then

                    e.fLoadShablon333()
                    ' fZeroZ receives vPozicIgrok1 and vPozicProtivnik4 after fLoadShablon333 has
                    ' run, and its result is stored directly in vPozicIgrok.
                    myGlobalData.vPozicIgrok = myGlobalData.f2.fZeroZ(myGlobalData.vPozicIgrok1, myGlobalData.vPozicProtivnik4)
                    ' A result of 0 or more becomes the answer with code 3 and vPozicProtivnik
                    ' cleared.
                    If myGlobalData.vPozicIgrok >= 0 Then
                        myGlobalData.vPozicProtivnik = -1
                        vFlag = 3
                        Exit Sub
                    End If
                    ' Exactly -1 restores the saved vPozicProtivnikZ with code 1; any other
                    ' negative result fails both tests and falls to the check below, which returns
                    ' the saved position with code 0.
                    If myGlobalData.vPozicIgrok = -1 Then
                        myGlobalData.vPozicProtivnik = myGlobalData.vPozicProtivnikZ
                        vFlag = 1
                        Exit Sub
                    End If
                End If

                ' Reached when the (1,0) branch did not apply; a position saved in the first step
                ' becomes vPozicProtivnik with code 0.
                If myGlobalData.vPozicProtivnikZ >= 0 Then
                    myGlobalData.vPozicProtivnik = myGlobalData.vPozicProtivnikZ
                    vFlag = 0
                    Exit Sub
                End If
            End If
        End If


        ' fLoadShablon322 runs once for each vFlagProgon value, 1 then 0, and only the flag left
        ' by the second run is read.
        myGlobalData.vFlagProgon = 1
        e.fLoadShablon322()
        myGlobalData.vFlagProgon = 0
        e.fLoadShablon322()
        ' With vFlagProtection=1, vFlag3 stays at the 0 set on entry, so the code below comes out
        ' as 0.
        If myGlobalData.vFlagProtection = 0 Then vFlag3 = e.vFlag2

        ' Code 3 clears vPozicProtivnik and code 0 keeps it; for any other vFlag3 value vFlag is
        ' left as the scans left it.
        If vFlag3 = 1 Then
            myGlobalData.vPozicProtivnik = -1
            vFlag = 3
        ElseIf vFlag3 = 0 Then
            vFlag = 0
        End If
    End Sub


    ''' <summary>
    ''' Matches one six-cell pattern from vData against the line that starts at cell vvG and runs in
    ''' direction vFStep, reading pattern positions 0..5 plus the flanking cells at z=-1 and z=6.
    ''' Results stay in myGlobalData: vKol counts matched positions, v1..v10 hold cell indices of
    ''' notable positions, and vFlagNL, vFlag3Block and vFlagClose describe the surroundings. A full
    ''' match (vKol=6) then calls the recorders chosen by vFlagProgon.
    ''' </summary>
    Public Sub fCombination3D(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        myGlobalData.vKol = 0
        myGlobalData.s = Nothing : myGlobalData.s2 = Nothing : myGlobalData.s3 = Nothing
        ' Every index slot restarts at -1 so the >= 0 tests after the loop only see cells from
        ' this pattern and nothing leaks in from the previous combination.
        myGlobalData.v1 = -1 : myGlobalData.v2 = -1 : myGlobalData.v3 = -1 : myGlobalData.v4 = -1 : myGlobalData.v5 = -1 : myGlobalData.v6 = -1 : myGlobalData.v7 = -1 : myGlobalData.v9 = -1 : myGlobalData.v10 = -1
        myGlobalData.vFlagNL = 0
        myGlobalData.vNumL = -1
        myGlobalData.vFlagC = 0
        myGlobalData.vFlag3Block = 0
        myGlobalData.vFlagClose = 0
        myGlobalData.z = -1
        ' z runs from -1 to 6: positions 0..5 are the pattern, -1 and 6 the cells just outside it.
        ' Example with vSizePole2=15, row 2, column 3 (vvG=33) and vFStep=1: z=-1 gives vvL=32,
        ' z=0 gives 33 and z=6 gives 39; with vFStep=15 the same z values give 18, 33 and 123.
        Do
            myGlobalData.vFlagZona = 1
            'перебор индексов строк по двойному проходу (проход по Ю и по В)
            'вычисление vFstep и индексов j и I
            myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - vPosSymbolInLine2) * myGlobalData.vFStep
            ' The values fRez_N leaves in f.j and f.i for this vvL are used below as the two
            ' indices into vpole2 and the other grids.
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
            ' A True from fZonaPole at positions 0..5 ends the walk with vKol short of 6, so the
            ' pattern can't match; at z=-1 or z=6 it only stops that flank cell from being read.
            If myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 5) Then
                myGlobalData.vFlagZona = 0
                If myGlobalData.z >= 0 And myGlobalData.z <= 5 Then Exit Do
            End If
            ' Negative vvL values are skipped as well, so a flank cell before index 0 is never
            ' read.
            If myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0 Then

                myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)

                ' v9 and v10 note an open flank: the cell before or after the pattern holds "." or
                ' "B"; otherwise they stay -1.
                If (myGlobalData.z = -1 And (myGlobalData.s = "." Or myGlobalData.s = "B")) Then
                    myGlobalData.v9 = myGlobalData.vvL
                End If
                If (myGlobalData.z = 6 And (myGlobalData.s = "." Or myGlobalData.s = "B")) Then
                    myGlobalData.v10 = myGlobalData.vvL
                End If


                myGlobalData.s3 = Nothing
                ' Only read for n=2, so for n=1 s3 stays Nothing and vFlag3Block can't be set.
                If n = 2 Then myGlobalData.s3 = myGlobalData.vpole4_1(myGlobalData.f.j, myGlobalData.f.i)

                myGlobalData.vNumL = -1
                ' vNumL is the pass-2 chain number stored at this cell for the scanned side, where
                ' -1 is the value fIf3ZCont treats as unnumbered.
                If n = 1 Then myGlobalData.vNumL = myGlobalData.vpole7_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.vNumL = myGlobalData.vpole7_2(myGlobalData.f.j, myGlobalData.f.i)

                If myGlobalData.z >= 0 And myGlobalData.z <= 5 Then 'если z попадает в диапазон
                    ' Reads the primary character (slot 0) and the alternate (slot 1) for position
                    ' z; True from either read aborts with vFlagError2=1, which dShablon3D
                    ' receives in vFlag and treats as a stop signal.
                    If vData.fGetSymbol(myGlobalData.vWorkChar, myGlobalData.z, 0, vFlagError2) Or vData.fGetSymbol(myGlobalData.vWorkChar2, myGlobalData.z, 1, vFlagError2) Then
                        vFlagError2 = 1
                        Exit Sub
                    End If

                    ' A cell matches if it equals either character, so a marked ".B" slot accepts
                    ' both "." and "B". Only ".", "+" and "0" pattern characters add to vKol, and
                    ' each z adds at most one, so vKol=6 means all six positions matched.
                    If myGlobalData.s = myGlobalData.vWorkChar Or myGlobalData.s = myGlobalData.vWorkChar2 Then
                        If myGlobalData.vWorkChar = "." Or myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0" Then
                            myGlobalData.vKol = myGlobalData.vKol + 1
                            ' vFlagNL records that the marked slot, at an inner position, sits on
                            ' a cell whose vpole7 value isn't -1; v5 keeps that cell for fIf3NL.
                            If (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B") And myGlobalData.vNumL <> -1 And myGlobalData.z > 0 And myGlobalData.z < 5 Then
                                myGlobalData.vFlagNL = 1
                                myGlobalData.v5 = myGlobalData.vvL
                            End If
                        End If

                        ' v3 and v4 are the end cells at positions 0 and 5, which dShablon3D fills
                        ' with ".".
                        If (myGlobalData.z = 0 Or myGlobalData.z = 5) And myGlobalData.vWorkChar = "." Then
                            If myGlobalData.z = 0 Then myGlobalData.v3 = myGlobalData.vvL
                            If myGlobalData.z = 5 Then myGlobalData.v4 = myGlobalData.vvL
                        End If
                        If myGlobalData.z > 0 And myGlobalData.z < 5 Then
                            If myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B" Then myGlobalData.v1 = myGlobalData.vvL 'индекс номера 3-к (.B)
                            If myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing Then myGlobalData.v2 = myGlobalData.vvL 'индекс номера 3-к (.)
                            ' A "B" in vpole4_1 under any matched inner cell sets vFlag3Block,
                            ' which keeps pass 3 from calling fIf3NL.
                            If myGlobalData.s3 = "B" Then myGlobalData.vFlag3Block = 1
                            ' The first two simvol cells go to v6 and v7 in line order; each of
                            ' the six patterns dShablon3D builds per direction holds exactly two.
                            If (myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") And myGlobalData.vWorkChar2 = Nothing Then
                                If myGlobalData.v6 = -1 Then
                                    myGlobalData.v6 = myGlobalData.vvL
                                ElseIf myGlobalData.v7 = -1 Then
                                    myGlobalData.v7 = myGlobalData.vvL
                                End If

                            End If
                        End If
                    End If

                    'при первом несовпадении прерываем л2
                    If (myGlobalData.vKol = 0) Then
                        ' Ends the walk while nothing has matched yet. Because vKol only grows,
                        ' this fires only when the first pattern positions fail, most directly at
                        ' z=0; a later mismatch doesn't stop the loop but leaves vKol below 6.
                        Exit Do
                    End If

                Else
                    'проверка шаблона закрытия
                    If ((n = 2 And myGlobalData.Igrok = "+") Or (n = 1 And myGlobalData.Protivnik = "+")) And myGlobalData.s = "+" Then
                        ' A flank cell (z=-1 or 6) holding "+" sets vFlagClose, but only when the
                        ' scanned side's own symbol is "+" (Protivnik for n=1, Igrok for n=2);
                        ' fIf3 stores the flag in column 6 of list 24.
                        myGlobalData.vFlagClose = 1
                    End If

                End If
            End If
            ' The Loop Until test ends the walk after z=6, so at most eight cells are visited.
            myGlobalData.z = myGlobalData.z + 1
        Loop Until myGlobalData.z > 6

        ' vFlagProgon=1 (pass 1) records full matches; vFlagProgon=0 (pass 3) only feeds fIf3NL.
        If myGlobalData.vFlagProgon = 1 Then
            ' fIf3_34 runs before the chain counter moves, so it sees the same v values as fIf3
            ' but writes no chain number.
            If myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 Then fIf3_34(n, myGlobalData.v1)
            If myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 Then
                ' vCont=1 lets fIf3 and fIf3_Symbol write the chain number into vpole9; it goes
                ' back to 0 right after, so calls of those helpers outside this block write no
                ' number.
                myGlobalData.vCont = 1
                If n = 1 Then
                    ' Example: the first full match for n=1 in a run raises vNumCont3Protivnik
                    ' from 0 to 1, and cells v1, v2, v6 and v7 all get 1 in vpole9_1.
                    myGlobalData.vNumCont3Protivnik = myGlobalData.vNumCont3Protivnik + 1
                End If
                If n = 2 Then
                    myGlobalData.vNumCont3Igrok = myGlobalData.vNumCont3Igrok + 1
                End If
                fIf3(n, myGlobalData.v1) '150209 esli est' obnarujennaja ugroza, to uzhe ne ishem preduproshhajushhim obrazom sozdannuju ugrozu.
                fIf3_Symbol(n, myGlobalData.v2)
                fIf3_Symbol(n, myGlobalData.v6)
                fIf3_Symbol(n, myGlobalData.v7)
                myGlobalData.vCont = 0
            End If
            ' fIf3_9 marks both inner empty cells "B" in vpole3, unconditionally, and appends them
            ' to list 9; the plain empty v2 must have been found.
            If myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 And myGlobalData.v2 >= 0 Then
                fIf3_9(n, myGlobalData.v1)
                fIf3_9(n, myGlobalData.v2)
            End If
        Else
            ' Pass 3 only: a full match whose marked slot lies on a pass-2 chain (vFlagNL) and,
            ' for n=2, has no vpole4_1 "B" under an inner cell is sent to fIf3NL.
            If myGlobalData.vKol = 6 And myGlobalData.v1 >= 0 And myGlobalData.vFlagNL = 1 And myGlobalData.vFlag3Block = 0 Then
                fIf3NL(n, myGlobalData.v1)
            End If
        End If
    End Sub

#Region "Шаблон 3D"
    ''' <summary>
    ''' Sets the 3D pattern geometry: six positions, three rounds per choice of marked slot, and
    ''' position 0 anchored at vvG (vPosSymbolInLine=0). Must run before dShablon3D, which
    ''' fPriv3_M_1_1 and fPriv3_M_1_2 reach.
    ''' </summary>
    Private Sub fValues1_3D()
        myGlobalData.vNumZ = 6
        myGlobalData.vData1.fInit2(myGlobalData.vNumZ)
        myGlobalData.vNumPosInLine = myGlobalData.vNumZ
        ' 6 / 2 gives 3. vPosB runs 0..1 in dShablon3D and its vPosB < 2 test holds for both, so
        ' the marked slot goes to position 1 or 2.
        myGlobalData.vHalfNumPosInLine = myGlobalData.vNumPosInLine / 2
        myGlobalData.vNumCastAwayPosFromALine = 2
        myGlobalData.vNumCombinations1 = 3
        myGlobalData.vPosSymbolInLine = 0
    End Sub

    ''' <summary>
    ''' Builds every 3D pattern for side n (simvol is that side's symbol) at each cell and calls
    ''' fCombination3D on it, using the direction vFStep set by the caller. Per cell it makes 2 x 3
    ''' = 6 patterns; tracing vPosB=0 gives . .B . X X ., . .B X . X . and . .B X X . . (X =
    ''' simvol), and vPosB=1 moves the marked slot to position 2.
    ''' </summary>
    Private Sub dShablon3D(ByVal simvol As Char, ByVal n As Integer)
        ' Once list 2 of either side has grown past BLOCK_SIZE, the whole scan is skipped; this
        ' holds in pass 3 too, where list 2 isn't appended to.
        If myGlobalData.vNumPozicIgrok2 > myGlobalData.BLOCK_SIZE Then Exit Sub
        If myGlobalData.vNumPozicProtivnik2 > myGlobalData.BLOCK_SIZE Then Exit Sub
        ' The loop counters are myGlobalData fields, so nothing called inside may assign vvj, vvi,
        ' vPosB, vvk or vvp; fCombination3D leaves them alone.
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                ' vvG is the row-major cell number, e.g. row 2, column 3 on a 15-wide grid gives
                ' 33.
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi
                For myGlobalData.vPosB = 0 To 1
                    ' vPosP carries across the three vvk rounds for one marked-slot choice, so
                    ' each round the free empty slot lands on the first inner position after the
                    ' previous one.
                    myGlobalData.vPosP = 0
                    For myGlobalData.vvk = 0 To myGlobalData.vNumCombinations1 - 1 '3 'что значит, что 0 позиция может быть занята 3 раза...
                        myGlobalData.vFlagB = 0 : myGlobalData.vFlagP = 0
                        myGlobalData.vData1.fClearArray(myGlobalData.vNumZ)
                        ' Positions 1..4 are filled here and 0 and 5 after the loop; vFlagP marks
                        ' that the free empty slot was placed this round, after which every
                        ' remaining position gets simvol.
                        For myGlobalData.vvp = 1 To 4
                            myGlobalData.vFlagS = 1
                            ' Places the marked slot: primary ".", alternate "B".
                            If (myGlobalData.vPosB < myGlobalData.vHalfNumPosInLine - 1 And myGlobalData.vPosB = myGlobalData.vvp - 1) And myGlobalData.vFlagB = 0 Then
                                If myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                If myGlobalData.vData1.fSetSymbol("B", myGlobalData.vvp, 1, vFlagError) Then Exit Sub
                                myGlobalData.vFlagS = 0
                                myGlobalData.vFlagB = 1
                            End If
                            If myGlobalData.vFlagS = 1 Then
                                ' Before the free slot is placed, positions up to the previous
                                ' round's vPosP get simvol; once it is placed, all later ones do.
                                ' Example: in round 2 with vPosB=0 and vPosP=2, position 2 gets
                                ' simvol and position 3 becomes the free slot.
                                If ((myGlobalData.vFlagP = 0) And (myGlobalData.vPosP >= myGlobalData.vvp)) Or (myGlobalData.vFlagP = 1) Then
                                    If myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                    myGlobalData.vFlagS = 0
                                End If

                                ' The first inner position left over becomes the free empty slot,
                                ' and vPosP keeps it for the next round.
                                If (myGlobalData.vFlagS = 1) And (myGlobalData.vFlagP = 0) Then
                                    If myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                    myGlobalData.vPosP = myGlobalData.vvp
                                    myGlobalData.vFlagS = 0
                                    myGlobalData.vFlagP = 1
                                End If
                            End If
                        Next

                        ' Both end positions are empty in every 3D pattern, giving the v3 and v4
                        ' cells fCombination3D reports.
                        If myGlobalData.vData1.fSetSymbol(".", 0, 0, vFlagError) Then Exit Sub
                        If myGlobalData.vData1.fSetSymbol(".", 5, 0, vFlagError) Then Exit Sub

                        ' vFlag goes in as the error flag; a nonzero value after the call ends
                        ' this direction's scan.
                        fCombination3D(myGlobalData.vData1, myGlobalData.vPosSymbolInLine, n, vFlag)
                        If vFlag > 0 Then Exit Sub
                    Next
                Next
            Next
        Next

    End Sub
#End Region

#Region "Шаблон 3_Z"
    ''' <summary>
    ''' Sets the 3_Z geometry: five positions, two outer rounds (vNumCombinations2) of three inner
    ''' rounds, anchored at vvG; must run before dShablon3_Z.
    ''' </summary>
    Private Sub fValues2_3_Z()
        myGlobalData.vNumZ = 5
        myGlobalData.vData1.fInit2(myGlobalData.vNumZ)
        myGlobalData.vNumPosInLine = myGlobalData.vNumZ
        myGlobalData.vNumCastAwayPosFromALine = 0
        myGlobalData.vNumCombinations1 = 3
        myGlobalData.vNumCombinations2 = 2
        myGlobalData.vPosSymbolInLine = 0
    End Sub

    ''' <summary>
    ''' Matches one five-cell pattern against the line from vvG in direction vFStep, visiting
    ''' z=-1..5, where -1 and 5 are the outer neighbours. Besides vpole2 it reads, for side n,
    ''' vpole3 as s2, vpole4 as s3 and vpole6 as vNumL, and fills v1..v15 with cells of marked,
    ''' empty and simvol positions. A full match (vKol=5) is then offered to fIf3Z, the fIf3ZCont
    ''' chain numbering, fIf3Z_8, fIf3Z_22 and fIf3Z_23, each with its own extra conditions.
    ''' </summary>
    Public Sub fCombination3_Z(ByRef vData As myData1, ByVal vPosSymbolInLine2 As Integer, ByVal n As Integer, ByRef vFlagError2 As Integer)
        vFlagError = 0
        myGlobalData.vKol = 0 : myGlobalData.vKol2 = 0 : myGlobalData.vKol3 = 0
        myGlobalData.s = Nothing : myGlobalData.s2 = Nothing : myGlobalData.s3 = Nothing
        myGlobalData.vWorkChar = Nothing : myGlobalData.vWorkChar2 = Nothing
        ' All fifteen index slots start at -1, and many tests below use -1 to mean not yet filled,
        ' so the first qualifying cell wins each slot.
        myGlobalData.v1 = -1 : myGlobalData.v2 = -1 : myGlobalData.v3 = -1 : myGlobalData.v4 = -1 : myGlobalData.v5 = -1 : myGlobalData.v6 = -1 : myGlobalData.v7 = -1 : myGlobalData.v8 = -1 : myGlobalData.v9 = -1 : myGlobalData.v10 = -1 : myGlobalData.v11 = -1 : myGlobalData.v12 = -1 : myGlobalData.v13 = -1 : myGlobalData.v14 = -1 : myGlobalData.v15 = -1
        myGlobalData.vFlagZ = 0 : myGlobalData.vFlagProtivnik = 0
        myGlobalData.vCountP = 0
        myGlobalData.vNumB = 0
        myGlobalData.vFlagNL4Z = 0
        myGlobalData.vNumL1 = -1 : myGlobalData.vNumL2 = -1
        myGlobalData.z = -1
        ' Example: vvG=33 and vFStep=-1 on a 15-wide grid give vvL from 34 at z=-1 down to 28 at
        ' z=5.
        Do
            myGlobalData.vFlagZona = 1
            'перебор индексов строк по двойному проходу (проход по Ю и по В)
            'вычисление vFstep и индексов j и I
            myGlobalData.vvL = myGlobalData.vvG + (myGlobalData.z - vPosSymbolInLine2) * myGlobalData.vFStep
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.vvL)
            ' A True from fZonaPole also sets vFlagZ, so a pattern that triggers it at a flank
            ' still meets the vFlagZ condition of the tests after the loop; inside 0..4 it ends
            ' the walk.
            If myGlobalData.f2.fZonaPole(myGlobalData.f.j, myGlobalData.f.i, myGlobalData.vFStep, myGlobalData.z, 4) Then
                myGlobalData.vFlagZona = 0
                myGlobalData.vFlagZ = 1
                If myGlobalData.z >= 0 And myGlobalData.z <= 4 Then Exit Do
            End If
            If myGlobalData.vFlagZona = 1 And myGlobalData.vvL >= 0 Then


                ' Everything read per cell is cleared first, so no value from the previous z
                ' survives when a read is skipped or n is neither 1 nor 2.
                myGlobalData.s = Nothing : myGlobalData.s2 = Nothing : myGlobalData.s3 = Nothing
                myGlobalData.vWorkChar = Nothing : myGlobalData.vWorkChar2 = Nothing

                myGlobalData.s = myGlobalData.vpole2(myGlobalData.f.j, myGlobalData.f.i)

                ' s2 holds the "S" and "B" marks that fIf3 and fIf3_9 write into vpole3 in pass 1;
                ' s3 comes from vpole4 and vNumL from vpole6, all for side n.
                If n = 1 Then myGlobalData.s2 = myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.s2 = myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i)

                If n = 1 Then myGlobalData.s3 = myGlobalData.vpole4_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.s3 = myGlobalData.vpole4_2(myGlobalData.f.j, myGlobalData.f.i)

                myGlobalData.vNumL = -1
                If n = 1 Then myGlobalData.vNumL = myGlobalData.vpole6_1(myGlobalData.f.j, myGlobalData.f.i)
                If n = 2 Then myGlobalData.vNumL = myGlobalData.vpole6_2(myGlobalData.f.j, myGlobalData.f.i)

                If myGlobalData.z >= 0 And myGlobalData.z <= 4 Then 'если z попадает в диапазон
                    If vData.fGetSymbol(myGlobalData.vWorkChar, myGlobalData.z, 0, vFlagError2) Or vData.fGetSymbol(myGlobalData.vWorkChar2, myGlobalData.z, 1, vFlagError2) Then
                        vFlagError2 = 1
                        Exit Sub
                    End If

                    ' Matching works as in fCombination3D; here the vKol=0 exit sits inside this
                    ' branch, so unmatched cells don't end the walk and just leave vKol under 5.
                    If myGlobalData.s = myGlobalData.vWorkChar Or myGlobalData.s = myGlobalData.vWorkChar2 Then
                        If myGlobalData.vWorkChar = "." Or myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0" Then myGlobalData.vKol = myGlobalData.vKol + 1

                        If myGlobalData.z >= 0 And myGlobalData.z <= 4 Then
                            ' vFlagNL4Z records that some simvol cell has a vpole6 value above 0;
                            ' it keeps fIf3Z_23 from being called.
                            If (myGlobalData.vNumL > 0) And (myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") And myGlobalData.vWorkChar2 = Nothing Then myGlobalData.vFlagNL4Z = 1
                            ' v9 and v10 take the first and second simvol cells, and v14 and v15
                            ' their positions z, used after the loop to find simvol at both ends.
                            If (myGlobalData.v9 = -1) And (myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") And myGlobalData.vWorkChar2 = Nothing Then
                                myGlobalData.v9 = myGlobalData.vvL
                                myGlobalData.v14 = myGlobalData.z
                            ElseIf (myGlobalData.v10 = -1) And (myGlobalData.vWorkChar = "+" Or myGlobalData.vWorkChar = "0") And myGlobalData.vWorkChar2 = Nothing Then
                                myGlobalData.v10 = myGlobalData.vvL
                                myGlobalData.v15 = myGlobalData.z
                            End If


                            ' v7 is the marked slot when vpole4 has no "B" there; v4 below is the
                            ' same slot when it does, so at most one of the two is set.
                            If (myGlobalData.v7 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B") Then
                                If myGlobalData.s3 <> "B" Then
                                    myGlobalData.v7 = myGlobalData.vvL
                                End If
                            End If

                            ' v8 and v11 are the first and second plain empty cells without a
                            ' vpole4 "B"; the GoTo skips the v11 test for the cell that just
                            ' became v8, so the two are different cells.
                            If (myGlobalData.v8 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing) Then
                                If myGlobalData.s3 <> "B" Then
                                    myGlobalData.v8 = myGlobalData.vvL
                                    GoTo m1
                                End If
                            End If

                            If (myGlobalData.v11 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing) Then
                                If myGlobalData.s3 <> "B" Then
                                    myGlobalData.v11 = myGlobalData.vvL
                                End If
                            End If
m1:

                            ' v12 and v13 are the first two plain empty cells whatever vpole4
                            ' holds; fIf3Z stores them.
                            If (myGlobalData.v12 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing) Then
                                myGlobalData.v12 = myGlobalData.vvL
                            ElseIf (myGlobalData.v13 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing) Then
                                myGlobalData.v13 = myGlobalData.vvL
                            End If

                            If (myGlobalData.v4 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B") Then
                                If myGlobalData.s3 = "B" Then
                                    myGlobalData.v4 = myGlobalData.vvL
                                End If
                            End If
                            If (myGlobalData.v1 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = "B") Then 'индекс номера 3-к (.B)
                                myGlobalData.v1 = myGlobalData.vvL
                                ' vCountP counts, among the marked slot and the first two plain
                                ' empties, the cells pass 1 marked "B" or "S"; the tests after the
                                ' loop allow at most 3 for fIf3Z and fewer than 3 for fIf3Z_23.
                                If myGlobalData.s2 = "B" Or myGlobalData.s2 = "S" Then myGlobalData.vCountP = myGlobalData.vCountP + 1
                            End If

                            ' v2 and v3 pick the same cells as v12 and v13 but feed the chain
                            ' numbering through fIf3ZCont.
                            If (myGlobalData.v2 = -1 And myGlobalData.v3 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing) Then
                                myGlobalData.v2 = myGlobalData.vvL '2-ой индекс номера 3-к (.)
                                If myGlobalData.s2 = "B" Or myGlobalData.s2 = "S" Then myGlobalData.vCountP = myGlobalData.vCountP + 1

                            ElseIf (myGlobalData.v2 <> -1 And myGlobalData.v3 = -1) And (myGlobalData.vWorkChar = "." And myGlobalData.vWorkChar2 = Nothing) Then
                                myGlobalData.v3 = myGlobalData.vvL '2-ой индекс номера 3-к (.)
                                If myGlobalData.s2 = "B" Or myGlobalData.s2 = "S" Then myGlobalData.vCountP = myGlobalData.vCountP + 1
                            End If
                        End If

                        If myGlobalData.z >= 0 And myGlobalData.z <= 4 Then
                            ' vKol2 and vKol3 count matched cells with pass-1 marks "B" and "S";
                            ' fIf3Z_8 is reached only with exactly two "B" and no "S".
                            If myGlobalData.s2 = "B" Then myGlobalData.vKol2 = myGlobalData.vKol2 + 1
                            If myGlobalData.s2 = "S" Then myGlobalData.vKol3 = myGlobalData.vKol3 + 1

                            ' v5 and v6 keep the first two cells with "B" in vpole4, and vNumL1
                            ' and vNumL2 their vpole6 values; vNumB keeps counting past two.
                            If myGlobalData.s3 = "B" Then
                                If myGlobalData.vNumB = 0 Then
                                    myGlobalData.v5 = myGlobalData.vvL
                                    myGlobalData.vNumL1 = myGlobalData.vNumL
                                End If
                                If myGlobalData.vNumB = 1 Then
                                    myGlobalData.v6 = myGlobalData.vvL
                                    myGlobalData.vNumL2 = myGlobalData.vNumL
                                End If
                                myGlobalData.vNumB = myGlobalData.vNumB + 1
                            End If
                        End If

                        'при первом несовпадении прерываем л2
                        If (myGlobalData.vKol = 0) Then
                            ' Fires only when a matched cell's pattern character is not ".", "+"
                            ' or "0" while nothing has been counted yet.
                            Exit Do
                        End If

                    End If
                Else
                    'проверка шаблона закрытия
                    If (n = 1 And myGlobalData.s = myGlobalData.Igrok) Then myGlobalData.vFlagProtivnik = 1
                    ' A flank cell (z=-1 or 5) holding the other side's symbol sets
                    ' vFlagProtivnik: Igrok for n=1, Protivnik for n=2.
                    If (n = 2 And myGlobalData.s = myGlobalData.Protivnik) Then myGlobalData.vFlagProtivnik = 1
                End If
            End If
            myGlobalData.z = myGlobalData.z + 1
        Loop Until myGlobalData.z > 5

        ' A full match with simvol at positions 0 and 4, in either order, also sets vFlagZ.
        If myGlobalData.vKol = 5 And myGlobalData.v1 >= 0 Then
            If (myGlobalData.v14 = 0 And myGlobalData.v15 = 4) Or (myGlobalData.v14 = 4 And myGlobalData.v15 = 0) Then myGlobalData.vFlagZ = 1
        End If

        ' fIf3Z needs a full match with a marked slot, one of the two flank conditions, and
        ' vCountP of 3 or less.
        If myGlobalData.vKol = 5 And myGlobalData.v1 >= 0 And (myGlobalData.vFlagProtivnik = 1 Or myGlobalData.vFlagZ = 1) And myGlobalData.vCountP <= 3 Then
            fIf3Z(n, myGlobalData.v1)
        End If

        ' Chain numbering also needs both plain empties. fIf3Z_Symbol marks simvol cells v9 and
        ' v10 unconditionally; then v1, v2 and v3 are numbered in turn, and the first cell already
        ' numbered clears vFlagCont3Z, which skips the rest and the counter increment. Example: if
        ' v2's cell already holds a number, v1 keeps the new one, v3 is untouched and the counter
        ' stays, so the next chain reuses it.
        If myGlobalData.vKol = 5 And myGlobalData.v1 >= 0 And myGlobalData.v2 >= 0 And myGlobalData.v3 >= 0 And (myGlobalData.vFlagProtivnik = 1 Or myGlobalData.vFlagZ = 1) And myGlobalData.vCountP <= 3 Then

            myGlobalData.vCont = 1
            myGlobalData.vFlagCont3Z = 1
            fIf3Z_Symbol(n, myGlobalData.v9)
            fIf3Z_Symbol(n, myGlobalData.v10)
            If myGlobalData.vFlagCont3Z = 1 Then
                fIf3ZCont(n, myGlobalData.v1)
            End If
            If myGlobalData.vFlagCont3Z = 1 Then
                fIf3ZCont(n, myGlobalData.v2)
            End If
            If myGlobalData.vFlagCont3Z = 1 Then
                fIf3ZCont(n, myGlobalData.v3)
            End If
            ' The counter moves only after the whole chain is written, so the first chain of a
            ' side in a run is numbered 0.
            If myGlobalData.vFlagCont3Z = 1 Then
                If n = 1 Then
                    myGlobalData.vNumCont3ZProtivnik = myGlobalData.vNumCont3ZProtivnik + 1
                End If
                If n = 2 Then
                    myGlobalData.vNumCont3ZIgrok = myGlobalData.vNumCont3ZIgrok + 1
                End If
            End If
            myGlobalData.vCont = 0
        End If

        ' No flank condition here: any full match whose cells carry exactly two pass-1 "B" marks
        ' and no "S" goes to fIf3Z_8, which also checks the marked slot itself.
        If myGlobalData.vKol = 5 And myGlobalData.vKol2 = 2 And myGlobalData.vKol3 = 0 And myGlobalData.v1 >= 0 Then fIf3Z_8(n, myGlobalData.v1)

        ' Needs two or more vpole4 "B" cells with differing vpole6 values, the marked slot on one
        ' of them (v4) and a flank condition; v5 is passed as the cell.
        If myGlobalData.vKol = 5 And myGlobalData.v4 >= 0 And (myGlobalData.vFlagProtivnik = 1 Or myGlobalData.vFlagZ = 1) And myGlobalData.vNumB > 1 And myGlobalData.vNumL1 <> myGlobalData.vNumL2 Then fIf3Z_22(n, myGlobalData.v5)

        ' Needs the marked slot off any vpole4 "B" (v7), a plain empty v8, exactly one vpole4 "B"
        ' cell (v5), no simvol cell with a vpole6 value above 0, and vCountP under 3.
        If myGlobalData.vKol = 5 And myGlobalData.v7 >= 0 And myGlobalData.v8 >= 0 And (myGlobalData.vFlagProtivnik = 1 Or myGlobalData.vFlagZ = 1) And myGlobalData.vNumB = 1 And myGlobalData.v5 >= 0 And myGlobalData.vFlagNL4Z = 0 And myGlobalData.vCountP < 3 Then fIf3Z_23(n, myGlobalData.v7)


    End Sub


    ''' <summary>
    ''' Generates the 3_Z patterns for side n at each cell and sends each to fCombination3_Z. The
    ''' marked slot takes each of the five positions; in round vvk2=0 the first free position stays
    ''' empty and a second empty moves, while in round 1 it holds simvol and the other simvol moves.
    ''' Tracing vPosB=0 gives .B . . X X, .B . X . X, .B . X X . and then .B X X . ., .B X . X ., .B
    ''' X . . X, so 5 x 2 x 3 = 30 patterns per cell.
    ''' </summary>
    Private Sub dShablon3_Z(ByVal simvol As Char, ByVal n As Integer)
        For myGlobalData.vvj = 0 To myGlobalData.vSizePole2 - 1
            For myGlobalData.vvi = 0 To myGlobalData.vSizePole2 - 1
                myGlobalData.vvG = myGlobalData.vvj * myGlobalData.vSizePole2 + myGlobalData.vvi
                ' All placement state is reset per cell; within a cell, vFlagS2 and vPosS2 set in
                ' round vvk2=0 carry into round 1, where they mark the first free position.
                myGlobalData.vFlagB = 0
                myGlobalData.vPosB = 0
                myGlobalData.vFlagS = 0
                myGlobalData.vPosS = 0
                myGlobalData.vFlagP = 0
                myGlobalData.vPosP = 0
                myGlobalData.vFlagP2 = 0
                myGlobalData.vPosP2 = 0
                myGlobalData.vFlagS2 = 0
                myGlobalData.vPosS2 = 0
                myGlobalData.vFlagS3 = 0
                myGlobalData.vPosS3 = 0
                myGlobalData.vFlagP3 = 0
                myGlobalData.vPosP3 = 0

                For myGlobalData.vPosB = 0 To 4
                    For myGlobalData.vvk2 = 0 To myGlobalData.vNumCombinations2 - 1
                        myGlobalData.vFlagP2 = 0
                        myGlobalData.vPosP = 0

                        myGlobalData.vPosS3 = 0
                        myGlobalData.vPosP3 = 0
                        For myGlobalData.vvk = 0 To myGlobalData.vNumCombinations1 - 1 '3
                            myGlobalData.vFlagP = 0
                            myGlobalData.vFlagB = 0
                            myGlobalData.vFlagP3 = 0
                            myGlobalData.vFlagS3 = 0
                            myGlobalData.vData1.fClearArray(myGlobalData.vNumZ)
                            For myGlobalData.vvp = 0 To 4
                                myGlobalData.vFlagS = 1
                                If (myGlobalData.vPosB = myGlobalData.vvp) And (myGlobalData.vFlagB = 0) Then
                                    If myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                    If myGlobalData.vData1.fSetSymbol("B", myGlobalData.vvp, 1, vFlagError) Then Exit Sub
                                    myGlobalData.vFlagS = 0
                                    myGlobalData.vFlagB = 1
                                End If

                                If myGlobalData.vFlagS = 1 Then
                                    ' Round 0: the first free position becomes the fixed empty
                                    ' (vPosP2); after it, positions up to the previous round's
                                    ' vPosP get simvol, the next one becomes the moving empty, and
                                    ' all later ones get simvol.
                                    If myGlobalData.vvk2 = 0 Then
                                        If (myGlobalData.vFlagP2 = 1 And myGlobalData.vPosP2 <> myGlobalData.vvp) And (((myGlobalData.vFlagP = 0) And (myGlobalData.vPosP >= myGlobalData.vvp)) Or (myGlobalData.vFlagP = 1)) Then
                                            If myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                            myGlobalData.vFlagS = 0
                                        End If
                                        If (myGlobalData.vFlagS = 1) And ((myGlobalData.vFlagP2 = 0 Or (myGlobalData.vFlagP2 = 1 And myGlobalData.vPosP2 = myGlobalData.vvp))) Then
                                            If myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError) Then Exit Sub

                                            ' Only the first free position of round 0 sets vPosP2
                                            ' and vPosS2; the later inner rounds reuse them.
                                            If myGlobalData.vFlagP2 = 0 Then
                                                myGlobalData.vFlagP2 = 1
                                                myGlobalData.vPosP2 = myGlobalData.vvp

                                                myGlobalData.vFlagS2 = 1
                                                myGlobalData.vPosS2 = myGlobalData.vvp
                                            End If
                                            myGlobalData.vFlagS = 0
                                        End If

                                        If (myGlobalData.vFlagS = 1) And (myGlobalData.vFlagP = 0) Then
                                            If myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                            myGlobalData.vFlagP = 1
                                            myGlobalData.vPosP = myGlobalData.vvp
                                            myGlobalData.vFlagS = 0
                                        End If
                                    End If

                                    ' Round 1 swaps the roles: the position in vPosS2 gets simvol,
                                    ' the moving slot tracked by vPosS3 gets simvol, and the
                                    ' remaining free positions are empty.
                                    If myGlobalData.vvk2 = 1 Then
                                        If myGlobalData.vFlagS = 1 And myGlobalData.vFlagS2 = 1 And myGlobalData.vPosS2 <> myGlobalData.vvp And ((myGlobalData.vFlagS3 = 0 And myGlobalData.vPosS3 >= myGlobalData.vvp) Or (myGlobalData.vFlagS3 = 1)) Then
                                            If myGlobalData.vData1.fSetSymbol(".", myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                            myGlobalData.vFlagP3 = 1
                                            myGlobalData.vPosP3 = myGlobalData.vvp
                                            myGlobalData.vFlagS = 0
                                        End If
                                        If (myGlobalData.vFlagS = 1) And (myGlobalData.vFlagS2 = 0 Or (myGlobalData.vFlagS2 = 1 And myGlobalData.vPosS2 = myGlobalData.vvp)) Then
                                            If myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, vFlagError) Then Exit Sub

                                            If myGlobalData.vFlagP2 = 0 Then
                                                myGlobalData.vFlagP2 = 1
                                                myGlobalData.vPosP2 = myGlobalData.vvp

                                                myGlobalData.vFlagS2 = 1
                                                myGlobalData.vPosS2 = myGlobalData.vvp
                                            End If
                                            myGlobalData.vFlagS = 0
                                        End If
                                        If (myGlobalData.vFlagS = 1) And (myGlobalData.vFlagS3 = 0) Then
                                            If myGlobalData.vData1.fSetSymbol(simvol, myGlobalData.vvp, 0, vFlagError) Then Exit Sub
                                            myGlobalData.vFlagS3 = 1
                                            myGlobalData.vPosS3 = myGlobalData.vvp
                                            myGlobalData.vFlagS = 0
                                        End If
                                    End If


                                End If
                            Next

                            ' As in dShablon3D, vFlag serves as the error flag and a nonzero value
                            ' stops the scan.
                            fCombination3_Z(myGlobalData.vData1, myGlobalData.vPosSymbolInLine, n, vFlag)
                            If vFlag > 0 Then Exit Sub
                        Next
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes the current 3_Z chain counter into vpole7 at cell k1 when vCont=1, whatever was
    ''' there; for n other than 1 or 2 nothing is written.
    ''' </summary>
    Private Sub fIf3Z_Symbol(ByVal n As Integer, ByVal k1 As Integer)
        If n = 1 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k1)
            If myGlobalData.vCont = 1 Then
                myGlobalData.vpole7_1(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3ZProtivnik
            End If
        End If

        If n = 2 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k1)
            If myGlobalData.vCont = 1 Then
                myGlobalData.vpole7_2(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3ZIgrok
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as fIf3Z_Symbol, but with the 3D counters and the vpole9_1 and vpole9_2 grids.
    ''' </summary>
    Private Sub fIf3_Symbol(ByVal n As Integer, ByVal k1 As Integer)
        If n = 1 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k1)
            If myGlobalData.vCont = 1 Then
                myGlobalData.vpole9_1(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3Protivnik
            End If
        End If

        If n = 2 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k1)
            If myGlobalData.vCont = 1 Then
                myGlobalData.vpole9_2(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3Igrok
            End If
        End If
    End Sub


    ''' <summary>
    ''' Records a full pass-1 3D match at marked slot k for side n: marks end cells v3 and v4 "S" in
    ''' vpole3 unless already "B", marks k "B" in vpole5, numbers k in vpole9 when vCont=1, then
    ''' appends k to list 2 and a nine-column row to list 24.
    ''' </summary>
    Private Function fIf3(ByVal n As Integer, ByVal k As Integer) As Integer
        ' Appends stop once either side's list 2 count exceeds BLOCK_SIZE; list 24 grows together
        ' with list 2 under this same check.
        If myGlobalData.vNumPozicIgrok2 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik2 > myGlobalData.BLOCK_SIZE Then Exit Function

        If n = 1 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v3)

            ' Keeping an existing "B" means a cell fIf3_9 marked earlier in the pass isn't
            ' downgraded to "S".
            If myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i) <> "B" Then myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i) = "S"

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v4)

            If myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i) <> "B" Then myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i) = "S"

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
            myGlobalData.vpole5_1(myGlobalData.f.j, myGlobalData.f.i) = "B"

            If myGlobalData.vCont = 1 Then
                myGlobalData.vpole9_1(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3Protivnik
            End If

            myGlobalData.vPozicProtivnik2(myGlobalData.vNumPozicProtivnik2) = k
            myGlobalData.vNumPozicProtivnik2 = myGlobalData.vNumPozicProtivnik2 + 1
            vFlag2_1 = 1

            'если oбнаружeнa ситуация - собираем, т.к. она более приоритетна.
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 0) = k
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 1) = myGlobalData.v2
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 2) = myGlobalData.v6
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 3) = myGlobalData.v7
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 4) = myGlobalData.v3
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 5) = myGlobalData.v4
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 6) = myGlobalData.vFlagClose
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 7) = myGlobalData.v9
            myGlobalData.vPozicProtivnik24(myGlobalData.vNumPozicProtivnik24, 8) = myGlobalData.v10

            ' List 24 rows hold the marked slot, plain empty v2, simvol cells v6 and v7, end cells
            ' v3 and v4, vFlagClose, and the open flanks v9 and v10 (-1 when closed); the count
            ' moves only after all nine columns are written.
            myGlobalData.vNumPozicProtivnik24 = myGlobalData.vNumPozicProtivnik24 + 1

        End If

        ' Same steps for n=2, using the _2 grids and the Igrok lists.
        If n = 2 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v3)

            If myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i) <> "B" Then myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i) = "S"

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v4)

            If myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i) <> "B" Then myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i) = "S"

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
            myGlobalData.vpole5_2(myGlobalData.f.j, myGlobalData.f.i) = "B"

            If myGlobalData.vCont = 1 Then
                myGlobalData.vpole9_2(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3Igrok
            End If

            myGlobalData.vPozicIgrok2(myGlobalData.vNumPozicIgrok2) = k
            myGlobalData.vNumPozicIgrok2 = myGlobalData.vNumPozicIgrok2 + 1
            vFlag2_2 = 1

            'если oбнаружeнa ситуация - собираем, т.к. она более приоритетна.
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 0) = k
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 1) = myGlobalData.v2
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 2) = myGlobalData.v6
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 3) = myGlobalData.v7
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 4) = myGlobalData.v3
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 5) = myGlobalData.v4
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 6) = myGlobalData.vFlagClose
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 7) = myGlobalData.v9
            myGlobalData.vPozicIgrok24(myGlobalData.vNumPozicIgrok24, 8) = myGlobalData.v10


            myGlobalData.vNumPozicIgrok24 = myGlobalData.vNumPozicIgrok24 + 1

        End If

    End Function

    ''' <summary>
    ''' Stores a pass-1 full 3D match as a five-column row: marked slot k, end cells v3 and v4,
    ''' first simvol cell v6 and plain empty v2.
    ''' </summary>
    Private Function fIf3_34(ByVal n As Integer, ByVal k As Integer) As Integer
        If myGlobalData.vNumPozicIgrok34 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik34 > myGlobalData.BLOCK_SIZE Then Exit Function

        If n = 1 Then
            myGlobalData.vPozicProtivnik34(myGlobalData.vNumPozicProtivnik34, 0) = k
            myGlobalData.vPozicProtivnik34(myGlobalData.vNumPozicProtivnik34, 1) = myGlobalData.v3
            myGlobalData.vPozicProtivnik34(myGlobalData.vNumPozicProtivnik34, 2) = myGlobalData.v4
            myGlobalData.vPozicProtivnik34(myGlobalData.vNumPozicProtivnik34, 3) = myGlobalData.v6
            myGlobalData.vPozicProtivnik34(myGlobalData.vNumPozicProtivnik34, 4) = myGlobalData.v2
            myGlobalData.vNumPozicProtivnik34 = myGlobalData.vNumPozicProtivnik34 + 1
        End If

        If n = 2 Then
            myGlobalData.vPozicIgrok34(myGlobalData.vNumPozicIgrok34, 0) = k
            myGlobalData.vPozicIgrok34(myGlobalData.vNumPozicIgrok34, 1) = myGlobalData.v3
            myGlobalData.vPozicIgrok34(myGlobalData.vNumPozicIgrok34, 2) = myGlobalData.v4
            myGlobalData.vPozicIgrok34(myGlobalData.vNumPozicIgrok34, 3) = myGlobalData.v6
            myGlobalData.vPozicIgrok34(myGlobalData.vNumPozicIgrok34, 4) = myGlobalData.v2
            myGlobalData.vNumPozicIgrok34 = myGlobalData.vNumPozicIgrok34 + 1
        End If

    End Function


    ''' <summary>
    ''' Pass-3 record for side n: marked slot k, the cell v5 where vFlagNL was set, and the vpole7
    ''' number read there; because vFlagNL needs that number to differ from -1 at the same cell,
    ''' column 2 never holds -1.
    ''' </summary>
    Private Function fIf3NL(ByVal n As Integer, ByVal k As Integer) As Integer
        If myGlobalData.vNumPozicIgrok17 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik17 > myGlobalData.BLOCK_SIZE Then Exit Function

        If n = 1 Then
            myGlobalData.vPozicProtivnik17(myGlobalData.vNumPozicProtivnik17, 0) = k
            myGlobalData.vPozicProtivnik17(myGlobalData.vNumPozicProtivnik17, 1) = myGlobalData.v5 ' вычисление Nline3, где находится 3-ка

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v5)
            ' fRez_N is called with v5 before f.j and f.i are used, since they still hold the
            ' values from the walk's last call.
            myGlobalData.vPozicProtivnik17(myGlobalData.vNumPozicProtivnik17, 2) = myGlobalData.vpole7_1(myGlobalData.f.j, myGlobalData.f.i)


            myGlobalData.vNumPozicProtivnik17 = myGlobalData.vNumPozicProtivnik17 + 1
            vFlag2_1 = 1
        End If

        If n = 2 Then
            myGlobalData.vPozicIgrok17(myGlobalData.vNumPozicIgrok17, 0) = k
            myGlobalData.vPozicIgrok17(myGlobalData.vNumPozicIgrok17, 1) = myGlobalData.v5 ' вычисление Nline3, где находится 3-ка

            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, myGlobalData.v5)
            myGlobalData.vPozicIgrok17(myGlobalData.vNumPozicIgrok17, 2) = myGlobalData.vpole7_2(myGlobalData.f.j, myGlobalData.f.i)

            myGlobalData.vNumPozicIgrok17 = myGlobalData.vNumPozicIgrok17 + 1
            vFlag2_2 = 1
        End If

    End Function

    ''' <summary>
    ''' Marks cell k "B" in vpole3 for side n and appends it to list 9; fCombination3D calls it for
    ''' both inner empties of a full pass-1 match.
    ''' </summary>
    Private Function fIf3_9(ByVal n As Integer, ByVal k As Integer) As Integer
        If myGlobalData.vNumPozicIgrok9 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik9 > myGlobalData.BLOCK_SIZE Then Exit Function

        If n = 1 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
            myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i) = "B"

            myGlobalData.vPozicProtivnik9(myGlobalData.vNumPozicProtivnik9) = k
            myGlobalData.vNumPozicProtivnik9 = myGlobalData.vNumPozicProtivnik9 + 1
        End If

        If n = 2 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
            myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i) = "B"

            myGlobalData.vPozicIgrok9(myGlobalData.vNumPozicIgrok9) = k
            myGlobalData.vNumPozicIgrok9 = myGlobalData.vNumPozicIgrok9 + 1
        End If

    End Function
    ''' <summary>
    ''' Appends k to list 8 only when pass 1 marked it "B" in vpole3; otherwise nothing changes.
    ''' </summary>
    Private Function fIf3Z_8(ByVal n As Integer, ByVal k As Integer) As Integer
        If myGlobalData.vNumPozicIgrok8 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik8 > myGlobalData.BLOCK_SIZE Then Exit Function

        If n = 1 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
            If myGlobalData.vpole3_1(myGlobalData.f.j, myGlobalData.f.i) = "B" Then
                myGlobalData.vPozicProtivnik8(myGlobalData.vNumPozicProtivnik8) = k
                myGlobalData.vNumPozicProtivnik8 = myGlobalData.vNumPozicProtivnik8 + 1
            End If
        End If

        If n = 2 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
            If myGlobalData.vpole3_2(myGlobalData.f.j, myGlobalData.f.i) = "B" Then
                myGlobalData.vPozicIgrok8(myGlobalData.vNumPozicIgrok8) = k
                myGlobalData.vNumPozicIgrok8 = myGlobalData.vNumPozicIgrok8 + 1
            End If

        End If

    End Function

    ''' <summary>
    ''' Up to three entries are added per call, and the guards compare each count minus 2 with
    ''' BLOCK_SIZE. Only when fCheck_4Z (fCheck_4ZIgrok for n=2) is False for both (k, v5) and (k,
    ''' v6) does it append k, then v5 and v6 if set; fCombination3_Z passes v5 as k, so a call adds
    ''' v5 twice, then v6.
    ''' </summary>
    Private Function fIf3Z_22(ByVal n As Integer, ByVal k As Integer) As Integer
        If myGlobalData.vNumPozicIgrok22 - 2 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik22 - 2 > myGlobalData.BLOCK_SIZE Then Exit Function
        If n = 1 Then
            If myGlobalData.f2.fCheck_4Z(k, myGlobalData.v5) = False And myGlobalData.f2.fCheck_4Z(k, myGlobalData.v6) = False Then
                myGlobalData.vPozicProtivnik22(myGlobalData.vNumPozicProtivnik22) = k
                myGlobalData.vNumPozicProtivnik22 = myGlobalData.vNumPozicProtivnik22 + 1
                If myGlobalData.v5 >= 0 Then
                    myGlobalData.vPozicProtivnik22(myGlobalData.vNumPozicProtivnik22) = myGlobalData.v5
                    myGlobalData.vNumPozicProtivnik22 = myGlobalData.vNumPozicProtivnik22 + 1
                End If
                If myGlobalData.v6 >= 0 Then
                    myGlobalData.vPozicProtivnik22(myGlobalData.vNumPozicProtivnik22) = myGlobalData.v6
                    myGlobalData.vNumPozicProtivnik22 = myGlobalData.vNumPozicProtivnik22 + 1
                End If
            End If
        End If

        If n = 2 Then
            If myGlobalData.f2.fCheck_4ZIgrok(k, myGlobalData.v5) = False And myGlobalData.f2.fCheck_4ZIgrok(k, myGlobalData.v6) = False Then
                myGlobalData.vPozicIgrok22(myGlobalData.vNumPozicIgrok22) = k
                myGlobalData.vNumPozicIgrok22 = myGlobalData.vNumPozicIgrok22 + 1
                If myGlobalData.v5 >= 0 Then
                    myGlobalData.vPozicIgrok22(myGlobalData.vNumPozicIgrok22) = myGlobalData.v5
                    myGlobalData.vNumPozicIgrok22 = myGlobalData.vNumPozicIgrok22 + 1
                End If
                If myGlobalData.v6 >= 0 Then
                    myGlobalData.vPozicIgrok22(myGlobalData.vNumPozicIgrok22) = myGlobalData.v6
                    myGlobalData.vNumPozicIgrok22 = myGlobalData.vNumPozicIgrok22 + 1
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Row for list 23: k (the marked slot v7 from the caller), the single vpole4 "B" cell v5, and
    ''' the plain empty v8.
    ''' </summary>
    Private Function fIf3Z_23(ByVal n As Integer, ByVal k As Integer) As Integer
        If myGlobalData.vNumPozicIgrok23 > myGlobalData.BLOCK_SIZE Then Exit Function
        If myGlobalData.vNumPozicProtivnik23 > myGlobalData.BLOCK_SIZE Then Exit Function
        If n = 1 Then
            myGlobalData.vPozicProtivnik23(myGlobalData.vNumPozicProtivnik23, 0) = k
            myGlobalData.vPozicProtivnik23(myGlobalData.vNumPozicProtivnik23, 1) = myGlobalData.v5 'индекс в строке тройки B
            myGlobalData.vPozicProtivnik23(myGlobalData.vNumPozicProtivnik23, 2) = myGlobalData.v8

            myGlobalData.vNumPozicProtivnik23 = myGlobalData.vNumPozicProtivnik23 + 1

        End If

        If n = 2 Then
            myGlobalData.vPozicIgrok23(myGlobalData.vNumPozicIgrok23, 0) = k
            myGlobalData.vPozicIgrok23(myGlobalData.vNumPozicIgrok23, 1) = myGlobalData.v5 'индекс в строке тройки B
            myGlobalData.vPozicIgrok23(myGlobalData.vNumPozicIgrok23, 2) = myGlobalData.v8

            myGlobalData.vNumPozicIgrok23 = myGlobalData.vNumPozicIgrok23 + 1
        End If

    End Function
    ''' <summary>
    ''' Appends marked slot k1 to list 7 and a five-column row to list 27: k1, plain empties v12 and
    ''' v13, and simvol cells v9 and v10.
    ''' </summary>
    Private Sub fIf3Z(ByVal n As Integer, ByVal k1 As Integer)
        If myGlobalData.vNumPozicIgrok7 > myGlobalData.BLOCK_SIZE Then Exit Sub
        If myGlobalData.vNumPozicProtivnik7 > myGlobalData.BLOCK_SIZE Then Exit Sub
        If n = 1 Then
            myGlobalData.vPozicProtivnik7(myGlobalData.vNumPozicProtivnik7) = k1
            myGlobalData.vNumPozicProtivnik7 = myGlobalData.vNumPozicProtivnik7 + 1

            myGlobalData.vPozicProtivnik27(myGlobalData.vNumPozicProtivnik27, 0) = k1
            myGlobalData.vPozicProtivnik27(myGlobalData.vNumPozicProtivnik27, 1) = myGlobalData.v12
            myGlobalData.vPozicProtivnik27(myGlobalData.vNumPozicProtivnik27, 2) = myGlobalData.v13
            myGlobalData.vPozicProtivnik27(myGlobalData.vNumPozicProtivnik27, 3) = myGlobalData.v9
            myGlobalData.vPozicProtivnik27(myGlobalData.vNumPozicProtivnik27, 4) = myGlobalData.v10

            myGlobalData.vNumPozicProtivnik27 = myGlobalData.vNumPozicProtivnik27 + 1
        End If

        If n = 2 Then
            myGlobalData.vPozicIgrok7(myGlobalData.vNumPozicIgrok7) = k1
            myGlobalData.vNumPozicIgrok7 = myGlobalData.vNumPozicIgrok7 + 1

            myGlobalData.vPozicIgrok27(myGlobalData.vNumPozicIgrok27, 0) = k1
            myGlobalData.vPozicIgrok27(myGlobalData.vNumPozicIgrok27, 1) = myGlobalData.v12
            myGlobalData.vPozicIgrok27(myGlobalData.vNumPozicIgrok27, 2) = myGlobalData.v13
            myGlobalData.vPozicIgrok27(myGlobalData.vNumPozicIgrok27, 3) = myGlobalData.v9
            myGlobalData.vPozicIgrok27(myGlobalData.vNumPozicIgrok27, 4) = myGlobalData.v10

            myGlobalData.vNumPozicIgrok27 = myGlobalData.vNumPozicIgrok27 + 1

        End If

    End Sub

    ''' <summary>
    ''' Numbers cell k1 in vpole7 with the current 3_Z counter only if it still holds -1; an already
    ''' numbered cell clears vFlagCont3Z, so the caller stops the chain. With vCont=0 nothing
    ''' happens.
    ''' </summary>
    Private Sub fIf3ZCont(ByVal n As Integer, ByVal k1 As Integer)
        If n = 1 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k1)
            If myGlobalData.vCont = 1 Then
                If myGlobalData.vpole7_1(myGlobalData.f.j, myGlobalData.f.i) = -1 Then
                    myGlobalData.vpole7_1(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3ZProtivnik
                Else
                    myGlobalData.vFlagCont3Z = 0
                End If
            End If
        End If

        If n = 2 Then
            myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k1)
            If myGlobalData.vCont = 1 Then
                If myGlobalData.vpole7_2(myGlobalData.f.j, myGlobalData.f.i) = -1 Then
                    myGlobalData.vpole7_2(myGlobalData.f.j, myGlobalData.f.i) = myGlobalData.vNumCont3ZIgrok
                Else
                    myGlobalData.vFlagCont3Z = 0
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the 3D scan for Protivnik (n=1) in all eight directions; (0,0) is skipped because a
    ''' zero step would keep vvL on vvG for every z.
    ''' </summary>
    Private Sub fPriv3_M_1_1()

        'возможны строка (0),  столбец (1), примыкающая диагональ снизу-слева-направо-вверх (2),  примыкающая диагональ сверху-слева-направо-вниз (3)

        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then
                Else

                    ' Example on a 15-wide grid: (vj,vi)=(0,1) gives 1, (1,0) gives 15, (1,1)
                    ' gives 16, (1,-1) gives 14 and (-1,-1) gives -16.
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    dShablon3D(myGlobalData.Protivnik, 1)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same eight directions for Igrok (n=2); fValues1_3D must have run first so the pattern
    ''' geometry is set.
    ''' </summary>
    Private Sub fPriv3_M_1_2()
        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then
                Else

                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    dShablon3D(myGlobalData.Igrok, 2)
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' 3_Z scan for Protivnik only in the directions whose step isn't positive, which on a 15-wide
    ''' grid are -16, -15, -14 and -1, so each line is walked one way, unlike the 3D scan.
    ''' </summary>
    Private Sub fPriv3_M_2_1()

        'возможны строка (0),  столбец (1), примыкающая диагональ снизу-слева-направо-вверх (2),  примыкающая диагональ сверху-слева-направо-вниз (3)

        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then
                Else

                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    ' Positive steps land in the empty branch and are skipped.
                    If myGlobalData.vFStep > 0 Then

                    Else
                        dShablon3_Z(myGlobalData.Protivnik, 1)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same four directions for Igrok (n=2); fValues2_3_Z must have run first.
    ''' </summary>
    Private Sub fPriv3_M_2_2()

        'возможны строка (0),  столбец (1), примыкающая диагональ снизу-слева-направо-вверх (2),  примыкающая диагональ сверху-слева-направо-вниз (3)

        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then
                Else

                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    If myGlobalData.vFStep > 0 Then

                    Else
                        dShablon3_Z(myGlobalData.Igrok, 2)
                    End If
                End If
            Next
        Next
    End Sub
#End Region

End Class
