''' <summary>
''' Chooses a move on a square board for the side given as "+" or "0" and returns it as an integer,
''' or -1 when no single move results. fCombo2 copies the caller's board into shared working grids,
''' with "R" cells turned into empty ".", and runs the M12 pass over two of the copies. It then
''' resets the remaining scratch grids and every vPozic result array and calls dCombo2. dCombo2 runs
''' M6, then M5, M4, M3, M2 and M1 in turn, stopping once one of M5 to M1 reports a deciding flag;
''' if none does, fRend1 and fRend2 try random empty cells. dFind finally turns vPozicIgrok and
''' vPozicProtivnik into the returned move, so all shared state must be reset on every call before
''' any checker runs.
''' </summary>
Public Class myCombo_2
    ''' <summary>
    ''' Outcome code that dCombo2 sets on each call: 0 when nothing decided, 1 or 2 from the M5
    ''' results, and 3 once a checker reported or a random cell was picked.
    ''' </summary>
    Public vFlag As Integer
    ''' <summary>
    ''' The checker objects are created once with the instance and reused on every call, so any
    ''' state they keep lives as long as this object.
    ''' </summary>
    Private M5 As New myPriv5
    Private M4 As New myPriv4
    Private M3 As New myPriv3
    Private M2 As New myPriv2
    Private M1 As New myPriv1
    Private M6 As New myPrivF6
    ''' <summary>
    ''' Move returned by fCombo2; set to -1 before dFind so a move from an earlier call is never
    ''' returned again.
    ''' </summary>
    Private vHod As Integer
    ''' <summary>
    ''' Runs the preparatory pass over the vpole10 and vpole11 copies before the other checkers run.
    ''' </summary>
    Private M12 As New myPriv3_2
    ''' <summary>
    ''' vpole is only read here and vSizePole is the side length n; the board is assumed to be at
    ''' least n by n, because every loop indexes 0 to n - 1 on both axes.
    ''' </summary>
    Function fCombo2(ByVal simvol As Char, ByRef vpole(,) As Char, _
    ByRef vSizePole As Integer) As Integer
        ' The size is copied into shared state because fRend1, fRend2 and the checker passes all
        ' read vSizePole2 rather than the parameter.
        vSizePole2 = vSizePole
        ' Erasing first means the ReDim Preserve calls below have nothing left to keep, so each
        ' grid comes back freshly sized for the current board even if n changed since the last
        ' call.
        Erase vpole2, vpole10, vpole11, vpole12
        ' vpole12 starts with every cell ".", and the second M12 pass receives it as its extra
        ' grid.
        ReDim Preserve vpole12(vSizePole2 - 1, vSizePole2 - 1)
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vpole12(vvj, vvi) = "."
            Next vvi
        Next vvj
        ' Three separate copies of the board are needed, because the two M12 passes below may
        ' write into vpole10 and vpole11 while vpole2 has to stay as the plain board for the
        ' empty-cell checks in fRend1 and fRend2.
        ReDim Preserve vpole2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole10(vSizePole2 - 1, vSizePole2 - 1), _
        vpole11(vSizePole2 - 1, vSizePole2 - 1)
        ' The cell is read through a String, and assigning it back to a Char grid keeps only its
        ' first character.
        Dim vvs1 As String
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vvs1 = vpole(vvj, vvi)
                ' "R" cells are treated as empty in all three copies, so later steps see them
                ' exactly like ".".
                If vvs1 = "R" Then vvs1 = "."
                vpole2(vvj, vvi) = vvs1
                vpole10(vvj, vvi) = vvs1
                vpole11(vvj, vvi) = vvs1
            Next vvi
        Next vvj
        ' The first pass runs for the side being played, with no extra grid.
        M12.fPriv3_Main(vpole10, Nothing, vSizePole2, simvol)
        ' The second pass always runs for "+", whatever simvol is, and gets vpole12 as its extra
        ' grid.
        M12.fPriv3_Main(vpole11, vpole12, vSizePole2, "+")
        ' The scratch grids from the previous call are dropped and rebuilt at n by n, for the same
        ' reason as the erase above.
        Erase vpole3_1, vpole3_2, vpole4_1, vpole4_2, vpole5_1, vpole5_2, _
        vpole6_1, vpole6_2, vpole7_1, vpole7_2, vpole8_1, vpole8_2, _
        vpole9_1, vpole9_2, vpole13
        ReDim Preserve vpole3_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole3_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole4_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole4_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole5_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole5_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole6_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole6_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole7_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole7_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole8_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole8_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole9_1(vSizePole2 - 1, vSizePole2 - 1), _
        vpole9_2(vSizePole2 - 1, vSizePole2 - 1), _
        vpole13(vSizePole2 - 1, vSizePole2 - 1)
        ' Starting values per grid: character grids 3 to 5 hold ".", count grids 6 and 13 hold 0,
        ' and grids 7 to 9 hold -1 to mark cells with no value yet.
        For vvj = 0 To vSizePole2 - 1
            For vvi = 0 To vSizePole2 - 1
                vpole3_1(vvj, vvi) = "."
                vpole3_2(vvj, vvi) = "."
                vpole4_1(vvj, vvi) = "."
                vpole4_2(vvj, vvi) = "."
                vpole5_1(vvj, vvi) = "."
                vpole5_2(vvj, vvi) = "."
                vpole6_1(vvj, vvi) = 0
                vpole6_2(vvj, vvi) = 0
                vpole7_1(vvj, vvi) = -1
                vpole7_2(vvj, vvi) = -1
                vpole8_1(vvj, vvi) = -1
                vpole8_2(vvj, vvi) = -1
                vpole9_1(vvj, vvi) = -1
                vpole9_2(vvj, vvi) = -1
                vpole13(vvj, vvi) = 0
            Next vvi
        Next vvj
        ' In a single-line If every statement after Then is conditional, so both Igrok and
        ' Protivnik are set only for the matching symbol; for "0" the roles are swapped.
        If simvol = "+" Then Igrok = "+" : Protivnik = "0"
        If simvol = "0" Then Igrok = "0" : Protivnik = "+"
        ' Any other symbol returns -1 at this point, but only after the copies and the M12 passes
        ' above have already run with that symbol.
        If simvol <> "+" And simvol <> "0" Then fCombo2 = -1 : Exit Function
        ' vSa is the anchor read by fRend1 to limit its random search to a small block of cells.
        vSa = f.fSa(vSizePole2)
        Call dCombo2()
        ' -1 stays the result when dFind finds neither or both of the two candidate positions set.
        vHod = -1
        Call dFind()
        fCombo2 = vHod
    End Function
    ''' <summary>
    ''' Checker cascade: each stage runs only when every earlier stage reported 0, so a
    ''' higher-priority stage hides all later ones.
    ''' </summary>
    Private Sub dCombo2() '---------------------------------dCombo2
        ' All vPozic result arrays must be back at -1 before any checker runs, because dFind and
        ' the checkers treat -1 as "nothing found".
        Call dFormatValues()
        vFlag = 0
        ' M6 always runs, and its flag is never read here.
        M6.fPrivF6_Main()
        ' M5 results map as follows: 3 gives vFlag 1, 2 gives vFlag 2, 1 gives vFlag 3, and each
        ' of these ends the cascade.
        M5.fPriv5()
        ' Flag 4 is the one M5 result that continues: vFlag becomes 2 and M4 still runs, so a
        ' later stage may overwrite it with 3.
        If M5.vFlag = 4 Then
            vFlag = 2
        ElseIf M5.vFlag = 3 Then
            vFlag = 1 : Exit Sub
        ElseIf M5.vFlag = 2 Then
            vFlag = 2 : Exit Sub
        ElseIf M5.vFlag = 1 Then
            vFlag = 3 : Exit Sub
        End If
        ' From M4 on, any nonzero flag from a stage sets vFlag to 3 and skips every later stage.
        M4.fPriv4_Main()
        If M4.vFlag = 3 Then
            vFlag = 3
        ElseIf M4.vFlag = 2 Then
            vFlag = 3
        ElseIf M4.vFlag = 1 Then
            vFlag = 3
        Else
            ' Runs only when M4 reported 0.
            M3.fPriv3_Main()
            If M3.vFlag = 4 Then
                vFlag = 3
            ElseIf M3.vFlag = 3 Then
                vFlag = 3
            ElseIf M3.vFlag = 2 Then
                vFlag = 3
            ElseIf M3.vFlag = 1 Then
                vFlag = 3
            Else
                ' Runs only when M4 and M3 both reported 0.
                M2.fPriv2_Main()
                If M2.vFlag = 4 Then
                    vFlag = 3
                ElseIf M2.vFlag = 3 Then
                    vFlag = 3
                ElseIf M2.vFlag = 2 Then
                    vFlag = 3
                ElseIf M2.vFlag = 1 Then
                    vFlag = 3
                Else
                    ' M1 is the last checker, and it can report up to 5; every value from 1 to 5
                    ' leads to vFlag 3.
                    M1.fPriv1_Main()
                    If M1.vFlag = 5 Then
                        vFlag = 3
                    ElseIf M1.vFlag = 4 Then
                        vFlag = 3
                    ElseIf M1.vFlag = 3 Then
                        vFlag = 3
                    ElseIf M1.vFlag = 2 Then
                        vFlag = 3
                    ElseIf M1.vFlag = 1 Then
                        vFlag = 3
                    Else
                        ' With no checker reporting, the random fallbacks run: first within the
                        ' small block around vSa, and only if that fails anywhere on the board.
                        Call fRend1()
                        ' fRend1 sets vFlag to 3 only when it found a cell, so this test shows
                        ' whether the wider search is still needed.
                        If vFlag = 3 Then Exit Sub
                        Call fRend2()
                        If vFlag = 3 Then Exit Sub
                        If vFlag = 0 Then
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tries up to 1001 random cell numbers and takes the first one that lands in the 2 by 2 block
    ''' of rows and columns vSa - 1 and vSa, is empty in vpole2, and passes the f2 check; on success
    ''' the cell goes to vPozicIgrok and vFlag becomes 3, otherwise both stay as they were.
    ''' </summary>
    Private Sub fRend1() '-------------------------------------fRend1
        Dim vv1, vvi As Integer
        For vvi = 0 To 1000
            ' Rnd returns a value in [0, 1), and assigning the Double to an Integer rounds it, so
            ' vv1 ranges from 0 to n², top value included; for n = 3, Rnd = 0.96 gives 8.64, which
            ' rounds to 9.
            vv1 = Rnd() * vSizePole2 ^ 2
            ' The row and column that the block test and the grid lookup use are read from f.j and
            ' f.i after this call.
            f.fRez_N(vSizePole2, vv1)
            ' Worked case: with vSa = 4, only rows 3 and 4 and columns 3 and 4 qualify, so at most
            ' four cells can be chosen here.
            If (f.j >= vSa - 1 And f.j <= vSa And _
            f.i >= vSa - 1) And f.i <= vSa Then
                ' The empty test uses vpole2, the copy that the M12 passes did not touch.
                If vpole2(f.j, f.i) = "." And f2.fCourseIsResolved(vv1, 2) = True Then
                    vPozicIgrok = vv1
                    vFlag = 3 : Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fallback over the whole board: up to 10000 random draws, taking the first that is empty in
    ''' vpole2 and passes the f2 check.
    ''' </summary>
    Private Sub fRend2() '-------------------------------------fRend2
        Dim vv1, vvi As Integer
        ' The attempt limit keeps the loop finite on a board with no acceptable cell; in that case
        ' vFlag and vPozicIgrok keep their earlier values.
        Const C1 = 10000
        vvi = 0
        Do While vvi < C1
            vv1 = Rnd() * vSizePole2 ^ 2
            ' Rounding can produce n², one past the last cell; for n = 3, Rnd = 0.95 gives 8.55,
            ' which rounds to 9, and that draw is rejected here before any indexing, though it
            ' still counts as an attempt.
            If vv1 >= 0 And vv1 < vSizePole2 ^ 2 Then
                f.fRez_N(vSizePole2, vv1)
                If vpole2(f.j, f.i) = "." And f2.fCourseIsResolved(vv1, 2) = True Then
                    vPozicIgrok = vv1
                    ' Exit Sub ends the loop and the method together, so the first acceptable cell
                    ' wins.
                    vFlag = 3 : Exit Sub
                End If
            End If
            vvi += 1
        Loop
    End Sub
    ''' <summary>
    ''' Picks the move only when exactly one of the two positions is set; for example,
    ''' vPozicProtivnik = -1 and vPozicIgrok = 7 give 7, while 5 and 7 together, or both -1, leave
    ''' vHod at -1.
    ''' </summary>
    Private Sub dFind() '-----------------------------------dFind
        If vPozicProtivnik = -1 And vPozicIgrok > -1 Then vHod = vPozicIgrok
        If vPozicProtivnik > -1 And vPozicIgrok = -1 Then vHod = vPozicProtivnik
    End Sub
    ''' <summary>
    ''' Resets the shared position state before the checkers run; each loop runs to its bound
    ''' inclusive, so every array it touches needs an upper bound of at least BLOCK_SIZE,
    ''' BLOCK_SIZE3 or BLOCK_SIZE5, and a second dimension wide enough for the highest column
    ''' written.
    ''' </summary>
    Private Sub dFormatValues() '-------------------------dFormatValues
        ' These single positions are the ones dFind reads, so they must return to -1 on every
        ' call.
        vPozicProtivnik = -1 : vPozicIgrok = -1 : vPozicProtivnikZ = -1
        vFlagProtection = 0 : vFlagProtection2 = 0 : vPos44 = -1
        ' The arrays in this loop share the first dimension 0 to BLOCK_SIZE; two-column arrays are
        ' cleared column by column, up to 9 columns for number 15.
        For z = 0 To BLOCK_SIZE
            vPozicProtivnik1(z) = -1
            vPozicIgrok1(z) = -1
            vPozicProtivnik2(z) = -1
            vPozicIgrok2(z) = -1
            vPozicProtivnik4(z) = -1
            vPozicIgrok4(z) = -1
            vPozicProtivnik5(z) = -1
            vPozicIgrok5(z) = -1
            vPozicProtivnik7(z) = -1
            vPozicIgrok7(z) = -1
            vPozicProtivnik8(z) = -1
            vPozicIgrok8(z) = -1
            vPozicProtivnik9(z) = -1
            vPozicIgrok9(z) = -1
            vPozicProtivnik10(z, 0) = -1
            vPozicIgrok10(z, 0) = -1
            vPozicProtivnik10(z, 1) = -1
            vPozicIgrok10(z, 1) = -1
            vPozicProtivnik10(z, 2) = -1
            vPozicIgrok10(z, 2) = -1
            vPozicProtivnik10(z, 3) = -1
            vPozicIgrok10(z, 3) = -1
            vPozicProtivnik10(z, 4) = -1
            vPozicIgrok10(z, 4) = -1
            vPozicProtivnik10(z, 5) = -1
            vPozicIgrok10(z, 5) = -1
            vPozicProtivnik14(z) = -1
            vPozicIgrok14(z) = -1
            vPozicProtivnik15(z, 0) = -1
            vPozicIgrok15(z, 0) = -1
            vPozicProtivnik15(z, 1) = -1
            vPozicIgrok15(z, 1) = -1
            vPozicProtivnik15(z, 2) = -1
            vPozicIgrok15(z, 2) = -1
            vPozicProtivnik15(z, 3) = -1
            vPozicIgrok15(z, 3) = -1
            vPozicProtivnik15(z, 4) = -1
            vPozicIgrok15(z, 4) = -1
            vPozicProtivnik15(z, 5) = -1
            vPozicIgrok15(z, 5) = -1
            vPozicProtivnik15(z, 6) = -1
            vPozicIgrok15(z, 6) = -1
            vPozicProtivnik15(z, 7) = -1
            vPozicIgrok15(z, 7) = -1
            vPozicProtivnik15(z, 8) = -1
            vPozicIgrok15(z, 8) = -1
            vPozicProtivnik16(z, 0) = -1
            vPozicIgrok16(z, 0) = -1
            vPozicProtivnik16(z, 1) = -1
            vPozicIgrok16(z, 1) = -1
            vPozicProtivnik16(z, 2) = -1
            vPozicIgrok16(z, 2) = -1
            vPozicProtivnik16(z, 3) = -1
            vPozicIgrok16(z, 3) = -1
            vPozicProtivnik16(z, 4) = -1
            vPozicIgrok16(z, 4) = -1
            vPozicProtivnik16(z, 5) = -1
            vPozicIgrok16(z, 5) = -1
            vPozicProtivnik16(z, 6) = -1
            vPozicIgrok16(z, 6) = -1
            vPozicProtivnik16(z, 7) = -1
            vPozicIgrok16(z, 7) = -1
            vPozicProtivnik17(z, 0) = -1
            vPozicIgrok17(z, 0) = -1
            vPozicProtivnik17(z, 1) = -1
            vPozicIgrok17(z, 1) = -1
            vPozicProtivnik17(z, 2) = -1
            vPozicIgrok17(z, 2) = -1
            vPozicProtivnik18(z, 0) = -1
            vPozicIgrok18(z, 0) = -1
            vPozicProtivnik18(z, 1) = -1
            vPozicIgrok18(z, 1) = -1
            vPozicProtivnik18(z, 2) = -1
            vPozicIgrok18(z, 2) = -1
            vPozicProtivnik19(z, 0) = -1
            vPozicIgrok19(z, 0) = -1
            vPozicProtivnik19(z, 1) = -1
            vPozicIgrok19(z, 1) = -1
            vPozicProtivnik19(z, 2) = -1
            vPozicIgrok19(z, 2) = -1
            vPozicProtivnik20(z, 0) = -1
            vPozicIgrok20(z, 0) = -1
            vPozicProtivnik20(z, 1) = -1
            vPozicIgrok20(z, 1) = -1
            vPozicProtivnik20(z, 2) = -1
            vPozicIgrok20(z, 2) = -1
            vPozicProtivnik20(z, 3) = -1
            vPozicIgrok20(z, 3) = -1
            vPozicProtivnik20(z, 4) = -1
            vPozicIgrok20(z, 4) = -1
            vPozicProtivnik20(z, 5) = -1
            vPozicIgrok20(z, 5) = -1
            vPozicProtivnik21(z, 0) = -1
            vPozicIgrok21(z, 0) = -1
            vPozicProtivnik21(z, 1) = -1
            vPozicIgrok21(z, 1) = -1
            vPozicProtivnik22(z) = -1
            vPozicIgrok22(z) = -1
            vPozicProtivnik23(z, 0) = -1
            vPozicIgrok23(z, 0) = -1
            vPozicProtivnik23(z, 1) = -1
            vPozicIgrok23(z, 1) = -1
            vPozicProtivnik23(z, 2) = -1
            vPozicIgrok23(z, 2) = -1
            vPozicProtivnik24(z, 0) = -1
            vPozicIgrok24(z, 0) = -1
            vPozicProtivnik24(z, 1) = -1
            vPozicIgrok24(z, 1) = -1
            vPozicProtivnik24(z, 2) = -1
            vPozicIgrok24(z, 2) = -1
            vPozicProtivnik24(z, 3) = -1
            vPozicIgrok24(z, 3) = -1
            vPozicProtivnik24(z, 4) = -1
            vPozicIgrok24(z, 4) = -1
            vPozicProtivnik24(z, 5) = -1
            vPozicIgrok24(z, 5) = -1
            vPozicProtivnik24(z, 6) = -1
            vPozicIgrok24(z, 6) = -1
            vPozicProtivnik24(z, 7) = -1
            vPozicIgrok24(z, 7) = -1
            vPozicProtivnik24(z, 8) = -1
            vPozicIgrok24(z, 8) = -1
            vPozicProtivnik25(z) = -1
            vPozicIgrok25(z) = -1
            vPozicProtivnik27(z, 0) = -1
            vPozicIgrok27(z, 0) = -1
            vPozicProtivnik27(z, 1) = -1
            vPozicIgrok27(z, 1) = -1
            vPozicProtivnik27(z, 2) = -1
            vPozicIgrok27(z, 2) = -1
            vPozicProtivnik27(z, 3) = -1
            vPozicIgrok27(z, 3) = -1
            vPozicProtivnik27(z, 4) = -1
            vPozicIgrok27(z, 4) = -1
            vPozicProtivnik28(z, 0) = -1
            vPozicIgrok28(z, 0) = -1
            vPozicProtivnik28(z, 1) = -1
            vPozicIgrok28(z, 1) = -1
            vPozicProtivnik28(z, 2) = -1
            vPozicIgrok28(z, 2) = -1
            vPozicProtivnik28(z, 3) = -1
            vPozicIgrok28(z, 3) = -1
            vPozicProtivnik28(z, 4) = -1
            vPozicIgrok28(z, 4) = -1
            vPozicProtivnik28(z, 5) = -1
            vPozicIgrok28(z, 5) = -1
            vPozicProtivnik28(z, 6) = -1
            vPozicIgrok28(z, 6) = -1
            vPozicProtivnik30(z, 0) = -1
            vPozicIgrok30(z, 0) = -1
            vPozicProtivnik30(z, 1) = -1
            vPozicIgrok30(z, 1) = -1
            vPozicProtivnik30(z, 2) = -1
            vPozicIgrok30(z, 2) = -1
            vPozicProtivnik30(z, 3) = -1
            vPozicIgrok30(z, 3) = -1
            vPozicProtivnik33(z) = -1
            vPozicIgrok33(z) = -1
            vPozicProtivnik34(z, 0) = -1
            vPozicIgrok34(z, 0) = -1
            vPozicProtivnik34(z, 1) = -1
            vPozicIgrok34(z, 1) = -1
            vPozicProtivnik34(z, 2) = -1
            vPozicIgrok34(z, 2) = -1
            vPozicProtivnik34(z, 3) = -1
            vPozicIgrok34(z, 3) = -1
            vPozicProtivnik34(z, 4) = -1
            vPozicIgrok34(z, 4) = -1
            vPozicProtivnik35(z) = -1
            vPozicIgrok35(z) = -1
            vPozicProtivnik36(z, 0) = -1
            vPozicIgrok36(z, 0) = -1
            vPozicProtivnik36(z, 1) = -1
            vPozicIgrok36(z, 1) = -1
            vPozicProtivnik40(z, 0) = -1
            vPozicIgrok40(z, 0) = -1
            vPozicProtivnik40(z, 1) = -1
            vPozicIgrok40(z, 1) = -1
            vPozicProtivnik41(z, 0) = -1
            vPozicIgrok41(z, 0) = -1
            vPozicProtivnik41(z, 1) = -1
            vPozicIgrok41(z, 1) = -1
            vPozicProtivnik41(z, 2) = -1
            vPozicIgrok41(z, 2) = -1
            vPozicProtivnik41(z, 3) = -1
            vPozicIgrok41(z, 3) = -1
            vPozicProtivnik42(z) = -1
            vPozicProtivnik43(z, 0) = -1
            vPozicIgrok43(z, 0) = -1
            vPozicProtivnik43(z, 1) = -1
            vPozicIgrok43(z, 1) = -1
            vPozicProtivnik48(z, 0) = -1
            vPozicIgrok48(z, 0) = -1
            vPozicProtivnik48(z, 1) = -1
            vPozicIgrok48(z, 1) = -1
            vPozicProtivnik48(z, 2) = -1
            vPozicIgrok48(z, 2) = -1
            vPozicProtivnik48(z, 3) = -1
            vPozicIgrok48(z, 3) = -1
            vPozicProtivnik48(z, 4) = -1
            vPozicIgrok48(z, 4) = -1
            vPozicProtivnik48(z, 5) = -1
            vPozicIgrok48(z, 5) = -1
            vPozicProtivnik48(z, 6) = -1
            vPozicIgrok48(z, 6) = -1
            vPozicProtivnik48(z, 7) = -1
            vPozicIgrok48(z, 7) = -1
            vPozicProtivnik49(z, 0) = -1
            vPozicIgrok49(z, 0) = -1
            vPozicProtivnik49(z, 1) = -1
            vPozicIgrok49(z, 1) = -1
            vPozicProtivnik49(z, 2) = -1
            vPozicIgrok49(z, 2) = -1
            vPozicProtivnik49(z, 3) = -1
            vPozicIgrok49(z, 3) = -1
            vPozicProtivnik49(z, 4) = -1
            vPozicIgrok49(z, 4) = -1
            vPozicProtivnik50(z) = -1
            vPozicIgrok50(z) = -1
            vPozicProtivnik51(z, 0) = -1
            vPozicIgrok51(z, 0) = -1
            vPozicProtivnik51(z, 1) = -1
            vPozicIgrok51(z, 1) = -1
            vPozicProtivnik51(z, 2) = -1
            vPozicIgrok51(z, 2) = -1
            vPozicProtivnik52(z, 0) = -1
            vPozicIgrok52(z, 0) = -1
            vPozicProtivnik52(z, 1) = -1
            vPozicIgrok52(z, 1) = -1
            vPozicProtivnik52(z, 2) = -1
            vPozicIgrok52(z, 2) = -1
            vPozicProtivnik54(z, 0) = -1
            vPozicIgrok54(z, 0) = -1
            vPozicProtivnik54(z, 1) = -1
            vPozicIgrok54(z, 1) = -1
            vPozicProtivnik56(z) = -1
            vPozicIgrok56(z) = -1
            vPozicProtivnik58(z, 0) = -1
            vPozicIgrok58(z, 0) = -1
            vPozicProtivnik58(z, 1) = -1
            vPozicIgrok58(z, 1) = -1
        Next z
        ' The second group is sized by BLOCK_SIZE3; array 13 needs 11 columns (0 to 10).
        For z = 0 To BLOCK_SIZE3
            vPozicProtivnik13(z, 0) = -1
            vPozicIgrok13(z, 0) = -1
            vPozicProtivnik13(z, 1) = -1
            vPozicIgrok13(z, 1) = -1
            vPozicProtivnik13(z, 2) = -1
            vPozicIgrok13(z, 2) = -1
            vPozicProtivnik13(z, 3) = -1
            vPozicIgrok13(z, 3) = -1
            vPozicProtivnik13(z, 4) = -1
            vPozicIgrok13(z, 4) = -1
            vPozicProtivnik13(z, 5) = -1
            vPozicIgrok13(z, 5) = -1
            vPozicProtivnik13(z, 6) = -1
            vPozicIgrok13(z, 6) = -1
            vPozicProtivnik13(z, 7) = -1
            vPozicIgrok13(z, 7) = -1
            vPozicProtivnik13(z, 8) = -1
            vPozicIgrok13(z, 8) = -1
            vPozicProtivnik13(z, 9) = -1
            vPozicIgrok13(z, 9) = -1
            vPozicProtivnik13(z, 10) = -1
            vPozicIgrok13(z, 10) = -1
            ' Array 38 starts at 0 rather than -1, for both sides and both columns.
            vPozicProtivnik38(z, 0) = 0
            vPozicIgrok38(z, 0) = 0
            vPozicProtivnik38(z, 1) = 0
            vPozicIgrok38(z, 1) = 0
            vPozicProtivnik45(z, 0) = -1
            vPozicIgrok45(z, 0) = -1
            vPozicProtivnik45(z, 1) = -1
            vPozicIgrok45(z, 1) = -1
            vPozicProtivnik45(z, 2) = -1
            vPozicIgrok45(z, 2) = -1
            vPozicProtivnik45(z, 3) = -1
            vPozicIgrok45(z, 3) = -1
        Next z
        ' The third group is sized by BLOCK_SIZE5; array 26 needs 13 columns (0 to 12) and array
        ' 12 needs 9.
        For z = 0 To BLOCK_SIZE5
            vPozicProtivnik3(z) = -1
            vPozicIgrok3(z) = -1
            vPozicProtivnik11(z) = -1
            vPozicIgrok11(z) = -1
            vPozicProtivnik12(z, 0) = -1
            vPozicIgrok12(z, 0) = -1
            vPozicProtivnik12(z, 1) = -1
            vPozicIgrok12(z, 1) = -1
            vPozicProtivnik12(z, 2) = -1
            vPozicIgrok12(z, 2) = -1
            vPozicProtivnik12(z, 3) = -1
            vPozicIgrok12(z, 3) = -1
            vPozicProtivnik12(z, 4) = -1
            vPozicIgrok12(z, 4) = -1
            vPozicProtivnik12(z, 5) = -1
            vPozicIgrok12(z, 5) = -1
            vPozicProtivnik12(z, 6) = -1
            vPozicIgrok12(z, 6) = -1
            vPozicProtivnik12(z, 7) = -1
            vPozicIgrok12(z, 7) = -1
            vPozicProtivnik12(z, 8) = -1
            vPozicIgrok12(z, 8) = -1
            vPozicProtivnik26(z, 0) = -1
            vPozicIgrok26(z, 0) = -1
            vPozicProtivnik26(z, 1) = -1
            vPozicIgrok26(z, 1) = -1
            vPozicProtivnik26(z, 2) = -1
            vPozicIgrok26(z, 2) = -1
            vPozicProtivnik26(z, 3) = -1
            vPozicIgrok26(z, 3) = -1
            vPozicProtivnik26(z, 4) = -1
            vPozicIgrok26(z, 4) = -1
            vPozicProtivnik26(z, 5) = -1
            vPozicIgrok26(z, 5) = -1
            vPozicProtivnik26(z, 6) = -1
            vPozicIgrok26(z, 6) = -1
            vPozicProtivnik26(z, 7) = -1
            vPozicIgrok26(z, 7) = -1
            vPozicProtivnik26(z, 8) = -1
            vPozicIgrok26(z, 8) = -1
            vPozicProtivnik26(z, 9) = -1
            vPozicIgrok26(z, 9) = -1
            vPozicProtivnik26(z, 10) = -1
            vPozicIgrok26(z, 10) = -1
            vPozicProtivnik26(z, 11) = -1
            vPozicIgrok26(z, 11) = -1
            vPozicProtivnik26(z, 12) = -1
            vPozicIgrok26(z, 12) = -1
            vPozicProtivnik29(z, 0) = -1
            vPozicIgrok29(z, 0) = -1
            vPozicProtivnik29(z, 1) = -1
            vPozicIgrok29(z, 1) = -1
            vPozicProtivnik29(z, 2) = -1
            vPozicIgrok29(z, 2) = -1
            vPozicProtivnik31(z, 0) = -1
            vPozicIgrok31(z, 0) = -1
            vPozicProtivnik31(z, 1) = -1
            vPozicIgrok31(z, 1) = -1
            vPozicProtivnik31(z, 2) = -1
            vPozicIgrok31(z, 2) = -1
            vPozicProtivnik31(z, 3) = -1
            vPozicIgrok31(z, 3) = -1
            vPozicProtivnik31(z, 4) = -1
            vPozicIgrok31(z, 4) = -1
            vPozicProtivnik32(z, 0) = -1
            vPozicIgrok32(z, 0) = -1
            vPozicProtivnik32(z, 1) = -1
            vPozicIgrok32(z, 1) = -1
            vPozicProtivnik32(z, 2) = -1
            vPozicIgrok32(z, 2) = -1
            vPozicProtivnik32(z, 3) = -1
            vPozicIgrok32(z, 3) = -1
            vPozicProtivnik37(z, 0) = -1
            vPozicProtivnik37(z, 1) = -1
            vPozicProtivnik44(z) = -1
            vPozicIgrok44(z) = -1
            vPozicProtivnik46(z) = -1
            vPozicIgrok46(z) = -1
            vPozicProtivnik47(z, 0) = -1
            vPozicIgrok47(z, 0) = -1
            vPozicProtivnik47(z, 1) = -1
            vPozicIgrok47(z, 1) = -1
            vPozicProtivnik47(z, 2) = -1
            vPozicIgrok47(z, 2) = -1
            vPozicProtivnik47(z, 3) = -1
            vPozicIgrok47(z, 3) = -1
            vPozicProtivnik47(z, 4) = -1
            vPozicIgrok47(z, 4) = -1
            vPozicProtivnik47(z, 5) = -1
            vPozicIgrok47(z, 5) = -1
            vPozicProtivnik47(z, 6) = -1
            vPozicIgrok47(z, 6) = -1
            vPozicProtivnik47(z, 7) = -1
            vPozicIgrok47(z, 7) = -1
            vPozicProtivnik53(z, 0) = -1
            vPozicIgrok53(z, 0) = -1
            vPozicProtivnik53(z, 1) = -1
            vPozicIgrok53(z, 1) = -1
            vPozicProtivnik53(z, 2) = -1
            vPozicIgrok53(z, 2) = -1
            vPozicProtivnik53(z, 3) = -1
            vPozicIgrok53(z, 3) = -1
            vPozicProtivnik55(z) = -1
            vPozicIgrok55(z) = -1
            vPozicProtivnik57(z) = -1
            vPozicIgrok57(z) = -1
            vPozicProtivnik59(z, 0) = -1
            vPozicIgrok59(z, 0) = -1
            vPozicProtivnik59(z, 1) = -1
            vPozicIgrok59(z, 1) = -1
            vPozicProtivnik59(z, 2) = -1
            vPozicIgrok59(z, 2) = -1
        Next z
    End Sub
End Class
