''' <summary>
''' Combination checks of myPriv3 and myPriv4. Each one reads the rows that their scans have just
''' written and looks for a free cell where several lines of one side cross. A hit for Igrok, the
''' side that moves, sets vFlag2 and vPozicIgrok; a hit for Protivnik sets vFlag1 and
''' vPozicProtivnik. A row gives its line from column 0 (the cell) to the stone in column 3 (table
''' 20: 4_Z, table 34: 3D, table 27: 3_Z). Every cell that a check accepts for a side is also
''' listed in that side's table 35, the cells each of which wins, save a 3-3 of the side "+".
''' </summary>
Public Class myShablons_1
    Public vFlag1, vFlag2 As Integer
    ' Directions (row step, column step) of the lines already counted for the cell under test.
    Dim vLineJ(3), vLineI(3) As Integer
    Dim vNumLine As Integer

    ''' <summary>
    ''' 4-3: a cell that makes a four (table 20) and, on another line, an open three (table 34).
    ''' When Protivnik has none, the first table-23 cell that Protivnik may take (a four together
    ''' with a closed three) is left in vPozicProtivnik with vFlag1 = 0, which myPriv3 keeps as
    ''' vPozicProtivnikZ.
    ''' </summary>
    Public Sub fLoadShablon43()
        Dim k As Integer
        vFlag1 = 0 : vFlag2 = 0
        k = fCross(2, myGlobalData.vPozicIgrok20, myGlobalData.vNumPozicIgrok20, 1, myGlobalData.vPozicIgrok34, myGlobalData.vNumPozicIgrok34, 1)
        If k >= 0 Then myGlobalData.vPozicIgrok = k : vFlag2 = 1
        k = fCross(1, myGlobalData.vPozicProtivnik20, myGlobalData.vNumPozicProtivnik20, 1, myGlobalData.vPozicProtivnik34, myGlobalData.vNumPozicProtivnik34, 1)
        If k >= 0 Then
            myGlobalData.vPozicProtivnik = k : vFlag1 = 1
        Else
            For r As Integer = 0 To myGlobalData.vNumPozicProtivnik23 - 1
                ' Column 1 is the one cell of the 3_Z run that also completes a 4_Z.
                k = myGlobalData.vPozicProtivnik23(r, 1)
                If myGlobalData.f2.fCourseIsResolved(k, 1) Then
                    myGlobalData.vPozicProtivnik = k
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 3-3: a cell that makes open threes (table 34) on two lines. Every such cell, also one that
    ''' the side may not take, is listed in that side's table 33.
    ''' </summary>
    Public Sub fLoadShablon33()
        Dim k As Integer
        vFlag1 = 0 : vFlag2 = 0
        fLoad33(myGlobalData.vPozicIgrok34, myGlobalData.vNumPozicIgrok34, myGlobalData.vPozicIgrok33, myGlobalData.vNumPozicIgrok33)
        fLoad33(myGlobalData.vPozicProtivnik34, myGlobalData.vNumPozicProtivnik34, myGlobalData.vPozicProtivnik33, myGlobalData.vNumPozicProtivnik33)
        k = fCross(2, myGlobalData.vPozicIgrok34, myGlobalData.vNumPozicIgrok34, 2, myGlobalData.vPozicIgrok34, 0, 0)
        If k >= 0 Then myGlobalData.vPozicIgrok = k : vFlag2 = 1
        k = fCross(1, myGlobalData.vPozicProtivnik34, myGlobalData.vNumPozicProtivnik34, 2, myGlobalData.vPozicProtivnik34, 0, 0)
        If k >= 0 Then myGlobalData.vPozicProtivnik = k : vFlag1 = 1
    End Sub

    ''' <summary>
    ''' Lists in vPozicProtivnik4, sorted and ended by -1 for f2.fZeroZ, the empty cells of the
    ''' threes of every Protivnik 3-3: the crossing cell, both end cells and the gap of each
    ''' table-34 row there. vFlag1 = 1 when there is one.
    ''' </summary>
    Public Sub fLoadShablon333()
        Dim k As Integer
        vFlag1 = 0 : vFlag2 = 0
        For r As Integer = 0 To myGlobalData.vNumPozicProtivnik34 - 1
            k = myGlobalData.vPozicProtivnik34(r, 0)
            vNumLine = 0
            If fAddLines(k, myGlobalData.vPozicProtivnik34, myGlobalData.vNumPozicProtivnik34) >= 2 AndAlso myGlobalData.f2.fCourseIsResolved(k, 1) Then
                vFlag1 = 1
                ' Column 3 is a stone. Index 300 is kept for the closing -1.
                For c As Integer = 0 To 4
                    If c <> 3 And myGlobalData.vPozicProtivnik34(r, c) >= 0 And myGlobalData.vNumPozicProtivnik4 < myGlobalData.BLOCK_SIZE Then
                        myGlobalData.vPozicProtivnik4(myGlobalData.vNumPozicProtivnik4) = myGlobalData.vPozicProtivnik34(r, c)
                        myGlobalData.vNumPozicProtivnik4 = myGlobalData.vNumPozicProtivnik4 + 1
                    End If
                Next
            End If
        Next
        Array.Sort(myGlobalData.vPozicProtivnik4, 0, myGlobalData.vNumPozicProtivnik4)
        myGlobalData.vPozicProtivnik4(myGlobalData.vNumPozicProtivnik4) = -1
    End Sub

    ''' <summary>
    ''' 3-2-2: a cell that makes an open three (table 34) and, on two more lines, closed threes
    ''' (table 27). The pass with vFlagProgon = 1 clears both flags and looks for Igrok, the pass
    ''' with vFlagProgon = 0 looks for Protivnik, so vFlag2 holds the result of both.
    ''' </summary>
    Public Sub fLoadShablon322()
        Dim k As Integer
        If myGlobalData.vFlagProgon = 1 Then
            vFlag1 = 0 : vFlag2 = 0
            k = fCross(2, myGlobalData.vPozicIgrok34, myGlobalData.vNumPozicIgrok34, 1, myGlobalData.vPozicIgrok27, myGlobalData.vNumPozicIgrok27, 2)
            If k >= 0 Then myGlobalData.vPozicIgrok = k : vFlag2 = 1
        Else
            k = fCross(1, myGlobalData.vPozicProtivnik34, myGlobalData.vNumPozicProtivnik34, 1, myGlobalData.vPozicProtivnik27, myGlobalData.vNumPozicProtivnik27, 2)
            If k >= 0 Then myGlobalData.vPozicProtivnik = k : vFlag1 = 1
        End If
    End Sub

    ''' <summary>
    ''' 4-4: a cell that makes fours (table 20) on two lines.
    ''' </summary>
    Public Sub fLoadShablon44()
        Dim k As Integer
        vFlag1 = 0 : vFlag2 = 0
        k = fCross(2, myGlobalData.vPozicIgrok20, myGlobalData.vNumPozicIgrok20, 2, myGlobalData.vPozicIgrok20, 0, 0)
        If k >= 0 Then myGlobalData.vPozicIgrok = k : vFlag2 = 1
        k = fCross(1, myGlobalData.vPozicProtivnik20, myGlobalData.vNumPozicProtivnik20, 2, myGlobalData.vPozicProtivnik20, 0, 0)
        If k >= 0 Then myGlobalData.vPozicProtivnik = k : vFlag1 = 1
    End Sub

    ''' <summary>
    ''' Returns the first cell of column 0 of vMass1 that side n may take and where at least vNeed1
    ''' lines of vMass1 and then vNeed2 further lines of vMass2 cross, or -1. Each such cell goes
    ''' into table 35 of side n.
    ''' </summary>
    Private Function fCross(ByVal n As Integer, ByRef vMass1(,) As Integer, ByVal vNum1 As Integer, ByVal vNeed1 As Integer, ByRef vMass2(,) As Integer, ByVal vNum2 As Integer, ByVal vNeed2 As Integer) As Integer
        Dim k As Integer
        fCross = -1
        For r As Integer = 0 To vNum1 - 1
            k = vMass1(r, 0)
            vNumLine = 0
            If fAddLines(k, vMass1, vNum1) >= vNeed1 AndAlso fAddLines(k, vMass2, vNum2) >= vNeed2 Then
                If myGlobalData.f2.fCourseIsResolved(k, n) Then
                    If fCross < 0 Then fCross = k
                    ' A cell of table 33 wins nothing for the side "+". With vFlagProtection = 1 Protivnik
                    ' has a three, and only a cell that makes a four (table 20) still wins.
                    If myGlobalData.vFlagProtection = 0 Or vMass1 Is myGlobalData.vPozicIgrok20 Or vMass1 Is myGlobalData.vPozicProtivnik20 Then
                        If n = 2 AndAlso Not myGlobalData.f2.fCheck_Mass33Dagger(k) Then fAddCell(myGlobalData.vPozicIgrok35, myGlobalData.vNumPozicIgrok35, k)
                        If n = 1 AndAlso Not myGlobalData.f2.fCheck_Mass33DaggerProtivnik(k) Then fAddCell(myGlobalData.vPozicProtivnik35, myGlobalData.vNumPozicProtivnik35, k)
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Lists in vMass33 each column-0 cell of vMass34 where open threes cross on two lines.
    ''' </summary>
    Private Sub fLoad33(ByRef vMass34(,) As Integer, ByVal vNum34 As Integer, ByRef vMass33() As Integer, ByRef vNum33 As Integer)
        Dim k As Integer
        For r As Integer = 0 To vNum34 - 1
            k = vMass34(r, 0)
            vNumLine = 0
            If fAddLines(k, vMass34, vNum34) >= 2 Then fAddCell(vMass33, vNum33, k)
        Next
    End Sub

    ''' <summary>
    ''' Appends cell k to the one-column table vMass unless it is there already. Index 300 is the
    ''' last one of the table.
    ''' </summary>
    Private Sub fAddCell(ByRef vMass() As Integer, ByRef vNum As Integer, ByVal k As Integer)
        If vNum <= myGlobalData.BLOCK_SIZE AndAlso Array.IndexOf(vMass, k, 0, vNum) < 0 Then
            vMass(vNum) = k
            vNum = vNum + 1
        End If
    End Sub

    ''' <summary>
    ''' Adds to the lines of cell k those of the first vNum rows of vMass that start at k, and
    ''' returns how many of them were new.
    ''' </summary>
    Private Function fAddLines(ByVal k As Integer, ByRef vMass(,) As Integer, ByVal vNum As Integer) As Integer
        Dim jk, ik, dj, di, vNew As Integer
        Dim vOld As Boolean
        myGlobalData.f.fRez_N(myGlobalData.vSizePole2, k)
        jk = myGlobalData.f.j : ik = myGlobalData.f.i
        For r As Integer = 0 To vNum - 1
            If vMass(r, 0) = k And vMass(r, 3) >= 0 Then
                myGlobalData.f.fRez_N(myGlobalData.vSizePole2, vMass(r, 3))
                dj = Math.Sign(myGlobalData.f.j - jk) : di = Math.Sign(myGlobalData.f.i - ik)
                ' Both senses of a line give the same direction.
                If dj < 0 Or (dj = 0 And di < 0) Then dj = -dj : di = -di
                vOld = False
                For q As Integer = 0 To vNumLine - 1
                    If vLineJ(q) = dj And vLineI(q) = di Then vOld = True
                Next
                If Not vOld Then
                    vLineJ(vNumLine) = dj : vLineI(vNumLine) = di
                    vNumLine = vNumLine + 1
                    vNew = vNew + 1
                End If
            End If
        Next
        Return vNew
    End Function
End Class
