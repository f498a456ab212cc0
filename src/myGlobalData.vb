''' <summary>
''' Reads a square board of '0', '+' and '.' cells from a fixed text file, asks combo.fCombo2 for a
''' cell index for the side to move, and writes that index back into the same file. Main drives the
''' whole run: it sizes the board from the first line, calls myReadPos to fill vpole1 and Igrok,
''' derives Protivnik, gets the move, falls back to fRend2 when the index is out of range, and
''' finishes with myWritePos. The public fields and arrays are shared state for the other classes
''' created here, and the module's loops also use the shared counters vvi and vvj. A cell index is
''' row * vSizePole1 + column.
''' </summary>
Module myGlobalData
    ''' <summary>
    ''' Board cells indexed (row, column) and filled by myReadPos; after reading, each cell holds
    ''' '0', '+' or '.', where '.' is an empty cell.
    ''' </summary>
    Public vpole1(,) As Char
    ''' <summary>
    ''' All three are Integer, because in VB the As clause applies to every name in the list; nom is
    ''' raised by one twice in each Main run.
    ''' </summary>
    Public v0, vX, nom As Integer

    Public vsimvol1 As String
    Private vFileInName As String
    Private vFileInput As IO.StreamReader
    Private Read As IO.StreamReader
    ''' <summary>
    ''' Stroka holds the last line read from the input file, and Main uses it to decide whether to
    ''' stop; vInString receives the line that follows the player line.
    ''' </summary>
    Private Stroka, vInString As String
    Private vFileOutput As IO.StreamWriter
    Private vOutString As String
    ''' <summary>
    ''' Cell index chosen for the move, written out by myWritePos; valid values are 0 to vSizePole1
    ''' squared minus 1.
    ''' </summary>
    Private vBest As Integer
    Private Flag As Integer
    Private Flag1 As Integer
    Private Flag2 As Integer

    ''' <summary>
    ''' These instances are created once, when the module is initialised, and are shared by every
    ''' caller; f and f_2 are two separate myFunction objects.
    ''' </summary>
    Public vData1 As myData1 = New myData1
    Public f As myFunction = New myFunction
    Public f2 As myFunction2 = New myFunction2
    Public f_2 As myFunction = New myFunction
    Public combo As myCombo_2 = New myCombo_2

    ''' <summary>
    ''' Board side length; set first from the length of the file's first line, and myReadPos can
    ''' shrink it.
    ''' </summary>
    Public vSizePole1 As Integer

    ''' <summary>
    ''' Shared loop counters: myReadPos uses vvj for rows and vvi for columns, and fRend2 reuses
    ''' them for its attempt count and candidate index.
    ''' </summary>
    Public vvi As Integer
    Public vvj As Integer

    Public vpole2(,) As Char

    Public vpole3_1(,) As Char
    Public vpole3_2(,) As Char

    Public vpole4_1(,) As Char
    Public vpole4_2(,) As Char

    Public vpole5_1(,) As Char
    Public vpole5_2(,) As Char

    Public vpole6_1(,) As Integer
    Public vpole6_2(,) As Integer

    Public vpole7_1(,) As Integer
    Public vpole7_2(,) As Integer

    Public vpole8_1(,) As Integer
    Public vpole8_2(,) As Integer

    Public vpole9_1(,) As Integer
    Public vpole9_2(,) As Integer

    Public vpole10(,) As Char

    Public vpole11(,) As Char

    Public vpole12(,) As Char

    Public vpole13(,) As Integer

    ''' <summary>
    ''' Symbols of the two sides; Main sets Protivnik to whichever of '0' and '+' Igrok is not.
    ''' </summary>
    Public Protivnik As Char
    Public Igrok As Char

    Public vSizePole2 As Integer
    Public vSa As Integer
    Public vPozicProtivnik As Integer
    Public vPozicIgrok As Integer

    Public vPozicProtivnik6(,) As Integer
    Public vPozicIgrok6(,) As Integer

    Public vPozicProtivnikZ As Integer
    ''' <summary>
    ''' Upper bounds are inclusive in VB, so this holds 1001 rows of two columns.
    ''' </summary>
    Public vPozicSort(1000, 1) As Integer
    ''' <summary>
    ''' Arrays sized with 300 as their first upper bound match BLOCK_SIZE, those with 1000 match
    ''' BLOCK_SIZE3, and those with 20000 match BLOCK_SIZE5, so each has one more slot than the
    ''' constant.
    ''' </summary>
    Public vPozicProtivnik1(300) As Integer
    Public vPozicIgrok1(300) As Integer

    Public vPozicProtivnik2(300) As Integer
    Public vPozicIgrok2(300) As Integer
    Public vPozicProtivnik3(20000) As Integer
    Public vPozicIgrok3(20000) As Integer

    Public vPozicProtivnik4(300) As Integer
    Public vPozicIgrok4(300) As Integer
    Public vPozicProtivnik5(300) As Integer
    Public vPozicIgrok5(300) As Integer

    Public vPozicProtivnik7(300) As Integer
    Public vPozicIgrok7(300) As Integer
    Public vPozicProtivnik8(300) As Integer
    Public vPozicIgrok8(300) As Integer
    Public vPozicProtivnik9(300) As Integer
    Public vPozicIgrok9(300) As Integer
    Public vPozicProtivnik10(300, 5) As Integer
    Public vPozicIgrok10(300, 5) As Integer

    Public vPozicProtivnik11(20000) As Integer
    Public vPozicIgrok11(20000) As Integer
    Public vPozicProtivnik12(20000, 8) As Integer
    Public vPozicIgrok12(20000, 8) As Integer

    Public vPozicProtivnik13(1000, 10) As Integer
    Public vPozicIgrok13(1000, 10) As Integer

    Public vPozicProtivnik14(300) As Integer
    Public vPozicIgrok14(300) As Integer

    Public vPozicProtivnik15(300, 8) As Integer
    Public vPozicIgrok15(300, 8) As Integer
    Public vPozicProtivnik16(300, 7) As Integer
    Public vPozicIgrok16(300, 7) As Integer
    Public vPozicProtivnik17(300, 2) As Integer
    Public vPozicIgrok17(300, 2) As Integer
    Public vPozicProtivnik18(300, 2) As Integer
    Public vPozicIgrok18(300, 2) As Integer
    Public vPozicProtivnik19(300, 2) As Integer
    Public vPozicIgrok19(300, 2) As Integer
    Public vPozicProtivnik20(300, 5) As Integer
    Public vPozicIgrok20(300, 5) As Integer
    Public vPozicProtivnik21(300, 1) As Integer
    Public vPozicIgrok21(300, 1) As Integer

    Public vPozicProtivnik22(300) As Integer
    Public vPozicIgrok22(300) As Integer
    Public vPozicProtivnik23(300, 2) As Integer
    Public vPozicIgrok23(300, 2) As Integer
    Public vPozicProtivnik24(300, 8) As Integer
    Public vPozicIgrok24(300, 8) As Integer

    Public vPozicProtivnik25(300) As Integer
    Public vPozicIgrok25(300) As Integer
    ''' <summary>
    ''' The second bound here equals BLOCK_SIZE6.
    ''' </summary>
    Public vPozicProtivnik26(20000, 12) As Integer
    Public vPozicIgrok26(20000, 12) As Integer

    Public vPozicProtivnik27(300, 4) As Integer
    Public vPozicIgrok27(300, 4) As Integer
    Public vPozicProtivnik28(300, 6) As Integer
    Public vPozicIgrok28(300, 6) As Integer

    Public vPozicProtivnik29(20000, 2) As Integer
    Public vPozicIgrok29(20000, 2) As Integer
    Public vPozicProtivnik30(300, 3) As Integer
    Public vPozicIgrok30(300, 3) As Integer
    Public vPozicProtivnik31(20000, 4) As Integer
    Public vPozicIgrok31(20000, 4) As Integer
    Public vPozicProtivnik32(20000, 3) As Integer
    Public vPozicIgrok32(20000, 3) As Integer

    Public vPozicProtivnik33(300) As Integer
    Public vPozicIgrok33(300) As Integer
    Public vPozicProtivnik34(300, 4) As Integer
    Public vPozicIgrok34(300, 4) As Integer

    Public vPozicProtivnik35(300) As Integer
    Public vPozicIgrok35(300) As Integer

    Public vPozicProtivnik36(300, 1) As Integer
    Public vPozicIgrok36(300, 1) As Integer

    Public vPozicProtivnik37(20000, 1) As Integer
    Public vPozicProtivnik38(1000, 1) As Integer
    Public vPozicIgrok38(1000, 1) As Integer

    Public vPozicProtivnik39(300) As Integer
    Public vPozicIgrok39(300) As Integer

    Public vPozicProtivnik40(300, 1) As Integer
    Public vPozicIgrok40(300, 1) As Integer
    Public vPozicProtivnik41(300, 3) As Integer
    Public vPozicIgrok41(300, 3) As Integer

    Public vPozicProtivnik42(300) As Integer
    Public vPozicProtivnik43(300, 1) As Integer
    Public vPozicIgrok43(300, 1) As Integer
    Public vPozicProtivnik44(20000) As Integer
    Public vPozicIgrok44(20000) As Integer

    Public vPozicProtivnik45(1000, 3) As Integer
    Public vPozicIgrok45(1000, 3) As Integer
    Public vPozicProtivnik46(20000) As Integer
    Public vPozicIgrok46(20000) As Integer

    Public vPozicProtivnik47(20000, 7) As Integer
    Public vPozicIgrok47(20000, 7) As Integer

    Public vPozicProtivnik48(300, 7) As Integer
    Public vPozicIgrok48(300, 7) As Integer
    Public vPozicProtivnik49(300, 4) As Integer
    Public vPozicIgrok49(300, 4) As Integer
    Public vPozicProtivnik50(300) As Integer
    Public vPozicIgrok50(300) As Integer

    Public vPozicProtivnik51(300, 2) As Integer
    Public vPozicIgrok51(300, 2) As Integer

    Public vPozicProtivnik52(300, 2) As Integer
    Public vPozicIgrok52(300, 2) As Integer

    Public vPozicProtivnik53(20000, 3) As Integer
    Public vPozicIgrok53(20000, 3) As Integer

    Public vPozicProtivnik54(300, 1) As Integer
    Public vPozicIgrok54(300, 1) As Integer
    Public vPozicProtivnik55(20000) As Integer
    Public vPozicIgrok55(20000) As Integer

    Public vPozicProtivnik56(300) As Integer
    Public vPozicIgrok56(300) As Integer

    Public vPozicProtivnik57(20000) As Integer
    Public vPozicIgrok57(20000) As Integer

    Public vPozicProtivnik58(300, 1) As Integer
    Public vPozicIgrok58(300, 1) As Integer
    Public vPozicProtivnik59(20000, 2) As Integer
    Public vPozicIgrok59(20000, 2) As Integer

    Public vFlagB As Integer
    Public vPosB As Integer
    Public vFlagS As Integer
    Public vPosS As Integer
    Public vFlagP As Integer
    Public vPosP As Integer

    Public vFlagP2 As Integer
    Public vPosP2 As Integer
    Public vFlagS2 As Integer
    Public vPosS2 As Integer

    Public vFlagS3 As Integer
    Public vPosS3 As Integer

    Public vFlagP3 As Integer
    Public vPosP3 As Integer

    Public vPosSymbolBInLine As Integer
    Public vNumPosInLine As Integer
    Public vHalfNumPosInLine As Integer
    Public vNumCastAwayPosFromALine As Integer
    Public vNumCombinations1 As Integer
    Public vNumCombinations2 As Integer
    ''' <summary>
    ''' Only vNumPutSymbolsInALine is Object; the As Char clause covers both vWorkChar and
    ''' vWorkChar2.
    ''' </summary>
    Public vNumPutSymbolsInALine As Object, vWorkChar, vWorkChar2 As Char

    Public vPosSymbolInLine As Integer

    Public vFlagC As Integer

    Public vCont As Integer
    Public vNumCont4ZProtivnik As Integer
    Public vNumCont4ZIgrok As Integer

    Public vNumCont3ZProtivnik As Integer
    Public vNumCont3ZIgrok As Integer

    Public vNumCont3Protivnik As Integer
    Public vNumCont3Igrok As Integer
    Public vFlagZona As Integer
    Public vFlagZ As Integer

    Public vFlagProtivnik As Integer
    Public vFlagProgon As Integer
    Public vCountP As Integer
    Public vPos1 As Integer
    Public vPos2 As Integer
    Public vPos3 As Integer
    Public vFlagPos12 As Integer
    Public vFlagCont3Z As Integer

    Public vNumL As Integer
    Public vFlagNL As Integer
    Public vNumL1 As Integer
    Public vNumL2 As Integer
    Public vNumL3 As Integer
    Public vNumL4 As Integer
    Public vNumL5 As Integer
    Public vFlagNL4Z As Integer
    Public vFlagNL3 As Integer
    Public vFlagSymbol As Integer
    Public vCountNL3 As Integer
    Public vNumL_2 As Integer
    Public vNumL_2_1 As Integer
    Public vPos1_1 As Integer
    Public vPos2_1 As Integer
    Public vPos3_1 As Integer
    Public vPos4_1 As Integer
    Public vPos3_2 As Integer
    Public vPos44 As Integer
    Public vFlagP1 As Integer
    Public vFlagForCycle As Integer
    Public vNumB As Integer
    Public vNumB2 As Integer
    Public vCountS As Integer
    Public vFlagClose As Integer

    Public vFlagIgrok As Integer
    Public vj As Integer
    Public vi As Integer
    Public vvG As Integer
    Public vvL As Integer
    Public vvL_2 As Integer

    Public vFStep As Integer
    Public vNumZ As Integer
    Public z As Integer

    Public vKol As Integer
    Public vKol2 As Integer
    Public vKol3 As Integer

    ''' <summary>
    ''' All three are Char.
    ''' </summary>
    Public s, s2, s3 As Char

    Public vNumPozicProtivnik1 As Integer
    Public vNumPozicIgrok1 As Integer

    Public vNumPozicProtivnik2 As Integer
    Public vNumPozicIgrok2 As Integer

    Public vNumPozicProtivnik3 As Integer
    Public vNumPozicIgrok3 As Integer

    Public vNumPozicProtivnik4 As Integer
    Public vNumPozicIgrok4 As Integer

    Public vNumPozicProtivnik5 As Integer
    Public vNumPozicIgrok5 As Integer

    Public vNumPozicProtivnik7 As Integer
    Public vNumPozicIgrok7 As Integer

    Public vNumPozicProtivnik8 As Integer
    Public vNumPozicIgrok8 As Integer

    Public vNumPozicProtivnik9 As Integer
    Public vNumPozicIgrok9 As Integer

    Public vNumPozicProtivnik10 As Integer
    Public vNumPozicIgrok10 As Integer

    Public vNumPozicProtivnik11 As Integer
    Public vNumPozicIgrok11 As Integer

    Public vNumPozicProtivnik12 As Integer
    Public vNumPozicIgrok12 As Integer

    Public vNumPozicProtivnik13 As Integer
    Public vNumPozicIgrok13 As Integer

    Public vNumPozicProtivnik14 As Integer
    Public vNumPozicIgrok14 As Integer

    Public vNumPozicProtivnik15 As Integer
    Public vNumPozicIgrok15 As Integer

    Public vNumPozicProtivnik16 As Integer
    Public vNumPozicIgrok16 As Integer

    Public vNumPozicProtivnik17 As Integer
    Public vNumPozicIgrok17 As Integer

    Public vNumPozicProtivnik18 As Integer
    Public vNumPozicIgrok18 As Integer

    Public vNumPozicProtivnik19 As Integer
    Public vNumPozicIgrok19 As Integer

    Public vNumPozicProtivnik20 As Integer
    Public vNumPozicIgrok20 As Integer

    Public vNumPozicProtivnik21 As Integer
    Public vNumPozicIgrok21 As Integer

    Public vNumPozicProtivnik22 As Integer
    Public vNumPozicIgrok22 As Integer

    Public vNumPozicProtivnik23 As Integer
    Public vNumPozicIgrok23 As Integer
    Public vNumPozicProtivnik24 As Integer
    Public vNumPozicIgrok24 As Integer

    Public vNumPozicProtivnik25 As Integer
    Public vNumPozicIgrok25 As Integer

    Public vNumPozicProtivnik26 As Integer
    Public vNumPozicIgrok26 As Integer

    Public vNumPozicProtivnik27 As Integer
    Public vNumPozicIgrok27 As Integer

    Public vNumPozicProtivnik28 As Integer
    Public vNumPozicIgrok28 As Integer

    Public vNumPozicProtivnik29 As Integer
    Public vNumPozicIgrok29 As Integer

    Public vNumPozicProtivnik30 As Integer
    Public vNumPozicIgrok30 As Integer

    Public vNumPozicProtivnik31 As Integer
    Public vNumPozicIgrok31 As Integer

    Public vNumPozicProtivnik32 As Integer
    Public vNumPozicIgrok32 As Integer

    Public vNumPozicProtivnik33 As Integer
    Public vNumPozicIgrok33 As Integer

    Public vNumPozicProtivnik34 As Integer
    Public vNumPozicIgrok34 As Integer

    Public vNumPozicProtivnik35 As Integer
    Public vNumPozicIgrok35 As Integer

    Public vNumPozicProtivnik36 As Integer
    Public vNumPozicIgrok36 As Integer

    Public vNumPozicProtivnik37 As Integer
    Public vNumPozicProtivnik38 As Integer
    Public vNumPozicIgrok38 As Integer
    Public vNumPozicProtivnik39 As Integer
    Public vNumPozicIgrok39 As Integer
    Public vNumPozicProtivnik40 As Integer
    Public vNumPozicIgrok40 As Integer
    Public vNumPozicProtivnik41 As Integer
    Public vNumPozicIgrok41 As Integer

    Public vNumPozicProtivnik42 As Integer
    Public vNumPozicProtivnik43 As Integer
    Public vNumPozicIgrok43 As Integer
    Public vNumPozicProtivnik44 As Integer
    Public vNumPozicIgrok44 As Integer
    Public vNumPozicProtivnik45 As Integer
    Public vNumPozicIgrok45 As Integer
    Public vNumPozicProtivnik46 As Integer
    Public vNumPozicIgrok46 As Integer
    Public vNumPozicProtivnik47 As Integer
    Public vNumPozicIgrok47 As Integer
    Public vNumPozicProtivnik48 As Integer
    Public vNumPozicIgrok48 As Integer
    Public vNumPozicProtivnik49 As Integer
    Public vNumPozicIgrok49 As Integer
    Public vNumPozicProtivnik50 As Integer
    Public vNumPozicIgrok50 As Integer
    Public vNumPozicProtivnik51 As Integer
    Public vNumPozicIgrok51 As Integer
    Public vNumPozicProtivnik52 As Integer
    Public vNumPozicIgrok52 As Integer
    Public vNumPozicProtivnik53 As Integer
    Public vNumPozicIgrok53 As Integer

    Public vNumPozicProtivnik54 As Integer
    Public vNumPozicIgrok54 As Integer
    Public vNumPozicProtivnik55 As Integer
    Public vNumPozicIgrok55 As Integer

    Public vNumPozicProtivnik56 As Integer
    Public vNumPozicIgrok56 As Integer

    Public vNumPozicProtivnik57 As Integer
    Public vNumPozicIgrok57 As Integer

    Public vNumPozicProtivnik58 As Integer
    Public vNumPozicIgrok58 As Integer

    Public vNumPozicProtivnik59 As Integer
    Public vNumPozicIgrok59 As Integer

    Public vFlagSymbol4Z As Integer

    ''' <summary>
    ''' Upper bounds of the vPozic arrays above; because VB bounds are inclusive, an array declared
    ''' with one of these bounds holds that many plus one elements.
    ''' </summary>
    Public Const BLOCK_SIZE As Integer = 300
    Public Const BLOCK_SIZE3 As Integer = 1000
    Public Const BLOCK_SIZE5 As Integer = 20000
    Public Const BLOCK_SIZE6 As Integer = 12
    Public Const BLOCK_SIZE7 As Integer = 14


    Public Const C_2F1 = 1
    Public Const C_2F2 = 2
    Public Const C_2F3 = 3
    Public Const C_2F4 = 4
    Public Const C_2F5 = 5
    Public Const C_2F6 = 6
    Public Const C_2F7 = 7
    Public Const C_2F8 = 8
    Public Const C_2F9 = 9

    Public Const C_F1 = 3
    Public Const C_F2 = 2
    Public Const C_F3 = 10
    Public Const C_F4 = 12
    Public Const C_F5 = 12
    Public Const C_F6 = 4
    Public Const C_F7 = 3
    Public Const C_F8 = 5
    Public Const C_F9 = 5
    Public Const C_F10 = 10
    Public Const C_F11 = 5
    Public Const C_F12 = 13
    Public Const C_F13 = 12
    Public Const C_F14 = 10
    Public Const C_F15 = 6
    Public Const C_F16 = 7
    Public Const C_F17 = 3
    Public Const C_F18 = 9
    Public Const C_F18_2 = 10
    Public Const C_F19 = 8
    Public Const C_F20 = 3
    Public Const C_F21 = 10
    Public Const C_F22 = 10
    Public Const C_F23 = 11
    Public Const C_F24 = 10
    Public Const C_F25 = 10
    Public Const C_F26 = 14
    Public Const C_F27 = 10
    Public Const C_F28 = 4
    Public Const C_F29 = 10
    Public Const C_F30 = 10
    Public Const C_F31 = 10
    Public Const C_F32 = 10
    Public Const C_F33 = 10
    Public Const C_F34 = 12
    Public Const C_F35 = 10
    Public Const C_F36 = 10


    ''' <summary>
    ''' Every name in these two lists is Integer, because the trailing As clause applies to the
    ''' whole list.
    ''' </summary>
    Public v1, v2, v3, v4, v5, v6, v7, v8, v9, v10 As Integer
    Public v11, v12, v13, v14, v15 As Integer
    Public vvNom As Integer
    Public n As Integer
    Public vPozic As Integer
    Public vPozic1 As Integer
    Public vPozic2 As Integer
    Public vvX As Integer
    Public vvS As Integer
    Public vvk As Integer
    Public vvk2 As Integer
    Public vvp As Integer
    Public vPathTmp1 As String
    Public vPathTmp2 As String

    Public vFlagProtection As Integer
    Public vFlagProtection2 As Integer
    Public vFlag3Block As Integer

    ''' <summary>
    ''' Order matters: the board array must be sized before myReadPos fills it, and Igrok must be
    ''' read before Protivnik and the move can be worked out.
    ''' </summary>
    Sub Main()
        ' Seeds Rnd from the system timer, so fRend2 picks different cells on different runs.
        Randomize()
        ' The first line's length gives the starting board width, for example 15 for a line of 15
        ' characters; myReadPos can later reduce it if the line contains '_'.
        vFileInput = IO.File.OpenText("C:\inform.inf")
        Stroka = vFileInput.ReadLine()
        vSizePole1 = Stroka.Length
        vFileInput.Close()
        ' Upper bounds of vSizePole1 - 1 give a vSizePole1 by vSizePole1 array, since VB bounds
        ' are inclusive.
        ReDim vpole1(vSizePole1 - 1, vSizePole1 - 1)
        myReadPos()

        ' Stroka now holds what myReadPos read last: empty if a board row was empty, so the run
        ' ends without writing anything, or else the player line that follows the board.
        If Stroka = "" Then
            Exit Sub
        End If

        v0 = 0
        vX = 0
        vBest = 0
        Flag = 0
        Flag1 = 0
        Flag2 = 0
        ' Protivnik is set only when Igrok is '0' or '+'; for any other symbol it keeps whatever
        ' value it already had.
        If Igrok = "0" Then
            Protivnik = "+"
        End If
        If Igrok = "+" Then
            Protivnik = "0"
        End If

        ' Passes the side to move, the board and its size, and treats the Integer result as a cell
        ' index (row * size + column).
        vBest = combo.fCombo2(Igrok, vpole1, vSizePole1)

        ' The ^ operator yields a Double, so the bounds are compared as Double; for a 15-wide
        ' board only 0 through 224 are accepted, and anything else is replaced by a random empty
        ' cell.
        If (vBest < 0 Or vBest >= vSizePole1 ^ 2) Then
            vBest = fRend2()
        End If
        nom += 1

        ' The result overwrites the input file.
        myWritePos()
        nom += 1

    End Sub
    Private Function fRend2() As Integer


        ' Makes up to 10000 random attempts and returns the first empty cell hit; if every attempt
        ' misses, the function ends without assignment and returns the Integer default, 0.
        For vvi = 0 To 9999
            ' Rnd gives a value in [0, 1), and assigning the product to an Integer rounds it to
            ' the nearest whole number, so it can reach vSizePole1 squared; for size 15, 0.999 *
            ' 225 = 224.775 rounds to 225, which the next check rejects.
            vvj = Rnd() * (vSizePole1 ^ 2)
            If (vvj >= 0 And vvj < vSizePole1 ^ 2) Then
                ' Splits the index into row and column: with size 15, index 37 gives row 37 \ 15 =
                ' 2 and column 37 Mod 15 = 7.
                If (vpole1(vvj \ vSizePole1, vvj Mod vSizePole1) = ".") Then
                    fRend2 = vvj
                    Exit Function
                End If
            End If

        Next

    End Function

    Private Sub myReadPos()
1:      vFileInput = IO.File.OpenText("C:\inform.inf")
        ' Precondition: the file has at least vSizePole1 board rows, each at least vSizePole1
        ' characters long; Substring throws ArgumentOutOfRangeException on a shorter row.
        For vvj = 0 To vSizePole1 - 1
            Stroka = vFileInput.ReadLine()
            ' An empty row stops reading at once, leaves Igrok unread and makes Main return early,
            ' because Stroka stays empty.
            If Stroka = "" Then
                Exit Sub
            End If
            For vvi = 0 To vSizePole1 - 1
                vsimvol1 = Stroka.Substring(vvi, 1)
                vpole1(vvj, vvi) = ""
                If vsimvol1 = "0" Then
                    vpole1(vvj, vvi) = vsimvol1
                End If
                If vsimvol1 = "+" Then vpole1(vvj, vvi) = vsimvol1
                ' A '_' marks the right edge of the board: its column is the first one outside the
                ' board, so the size becomes that column index, the array is recreated empty, and
                ' reading restarts from the top of the file. Rows already read are therefore read
                ' again at the new size.
                If vsimvol1 = "_" Then
                    ' The '_' sits at a column smaller than the current size, so each restart
                    ' strictly shrinks the board, and the restarts must stop. For example, a first
                    ' line of 20 characters with '_' at index 15 gives a 15 by 15 board.
                    vSizePole1 = vvi
                    ReDim vpole1(vSizePole1 - 1, vSizePole1 - 1)
                    vFileInput.Close()

                    ' Jumps out of both For loops to the label on the OpenText line; re-entering
                    ' the outer For resets vvj to 0.
                    GoTo 1
                End If


                ' Any character other than '+' and '0', such as a space or a letter, becomes '.',
                ' the empty-cell mark, so the board holds only three values.
                If vsimvol1 = "." Or (vsimvol1 <> "." And vsimvol1 <> "+" And vsimvol1 <> "0") Then vpole1(vvj, vvi) = "."
            Next
        Next
        ' After the board rows, the next line supplies the side to move from its second character,
        ' so it needs at least two characters; the line after that is kept in vInString.
        Stroka = vFileInput.ReadLine()
        vInString = vFileInput.ReadLine()
        Igrok = Stroka.Substring(1, 1)
        vFileInput.Close()
    End Sub
    Private Sub myWritePos()


        ' The same 0 to size squared minus 1 range as in Main; a valid index is written as "="
        ' then the number then trailing spaces, for example "=37", and any other value is written
        ' as "=?".
        If (vBest >= 0 And vBest <= (vSizePole1 ^ 2 - 1)) Then
            ' CreateText truncates the file, so the board and player lines that were read are
            ' replaced by this single line.
            vFileOutput = IO.File.CreateText("C:\inform.inf")

            vOutString = "=" & vBest & "           "

            vFileOutput.WriteLine(vOutString)
            vFileOutput.Close()
        Else
            vFileOutput = IO.File.CreateText("C:\inform.inf")

            vOutString = "=?          "

            vFileOutput.WriteLine(vOutString)
            vFileOutput.Close()

        End If
    End Sub
End Module
