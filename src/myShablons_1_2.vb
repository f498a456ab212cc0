''' <summary>
''' Closed cages of the "+" pass: empty cells where a "+" would make two threes (fLoadShablon33) or
''' two fours (fLoadShablon44) on different lines. They are read from the tables that the scans of
''' myPriv3_2, myPriv4_2 and myPriv5_2 fill on vpole2_2. Each cage is added to vPozicClosedCages and,
''' when vpole12 is given, marked on it with "3" or "4".
''' </summary>
Public Class myShablons_1_2

    ''' <summary>
    ''' Reads the threes of dShablon3D in vPozicCross (cell, vFlagClose, v5, v6). Every pair of rows
    ''' with the same cell, both with vFlagClose = 0, whose first stones v5 lie on different lines
    ''' through that cell adds the cell once, so a cell crossing more threes is added more often.
    ''' The first-pass tally in myPriv3_2 counts these repeats.
    ''' </summary>
    Public Sub fLoadShablon33(ByRef vpole12(,) As Char)
        Dim k, jk, ik, ja, ia, jb, ib As Integer

        For za As Integer = 0 To vNumPozicCross - 1
            If vPozicCross(za, 1) = 0 Then
                k = vPozicCross(za, 0)
                f.fRez_N(vSizePole2_2, k)
                jk = f.j : ik = f.i
                f.fRez_N(vSizePole2_2, vPozicCross(za, 2))
                ja = f.j - jk : ia = f.i - ik

                For zb As Integer = za + 1 To vNumPozicCross - 1
                    If vPozicCross(zb, 0) = k And vPozicCross(zb, 1) = 0 Then
                        f.fRez_N(vSizePole2_2, vPozicCross(zb, 2))
                        jb = f.j - jk : ib = f.i - ik
                        ' A zero cross product puts both stones on one line through k, which is
                        ' the same three seen from another window or direction.
                        If ja * ib <> ia * jb Then fIfClosed(k, "3", vpole12)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the sorted vPozicCross2, where each gap of a 5-cell window with three "+" appears twice.
    ''' A cell seen four times or more is a cage when fLine4 finds such a window through it on two of
    ''' the four lines, unless it is in vPozicCross3, since a "+" there makes five.
    ''' </summary>
    Public Sub fLoadShablon44(ByRef vpole12(,) As Char)
        Dim k, vCount, vLines As Integer
        Dim za As Integer = 0

        Do While za < vNumPozicCross2
            k = vPozicCross2(za)
            vCount = 0
            Do While za < vNumPozicCross2
                If vPozicCross2(za) <> k Then Exit Do
                vCount += 1 : za += 1
            Loop

            If vCount >= 4 And Array.IndexOf(vPozicCross3, k, 0, vNumPozicCross3) < 0 Then
                vLines = 0
                If fLine4(k, 0, 1) Then vLines += 1
                If fLine4(k, 1, 0) Then vLines += 1
                If fLine4(k, 1, 1) Then vLines += 1
                If fLine4(k, 1, -1) Then vLines += 1
                If vLines >= 2 Then fIfClosed(k, "4", vpole12)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' True when the line through cell k with step (vStepJ, vStepI) holds a 5-cell window on the
    ''' board with k, one more "." and three "+", as fCombination4_Z matches it.
    ''' </summary>
    Private Function fLine4(ByVal k As Integer, ByVal vStepJ As Integer, ByVal vStepI As Integer) As Boolean
        Dim jk, ik, jz, iz, vPlus, vDot As Integer

        f.fRez_N(vSizePole2_2, k)
        jk = f.j : ik = f.i

        For vo As Integer = 0 To 4
            vPlus = 0 : vDot = 0
            For vz As Integer = 0 To 4
                jz = jk + (vz - vo) * vStepJ
                iz = ik + (vz - vo) * vStepI
                If jz < 0 Or jz > vSizePole2_2 - 1 Or iz < 0 Or iz > vSizePole2_2 - 1 Then Exit For
                If vpole2_2(jz, iz) = "+" Then vPlus += 1
                If vpole2_2(jz, iz) = "." Then vDot += 1
            Next
            If vPlus = 3 And vDot = 2 Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Same 1001-entry limit as fIf4_7. The cell is recorded even when vpole12 is Nothing; only the
    ''' mark is skipped then.
    ''' </summary>
    Private Sub fIfClosed(ByVal k1 As Integer, ByVal vMark As Char, ByRef vpole12(,) As Char)
        If vNumPozicClosedCages > BLOCK_SIZE2 Then Exit Sub

        vPozicClosedCages(vNumPozicClosedCages) = k1
        vNumPozicClosedCages += 1

        f.fRez_N(vSizePole2_2, k1)
        If vpole12 Is Nothing Then Exit Sub
        vpole12(f.j, f.i) = vMark
    End Sub

End Class
