' Copies the current scan values held in myGlobalData into paired row tables, one used when n = 1
' (the Protivnik tables) and one when n = 2 (the Igrok tables), each with its own row counter.
' fPriv1_M walks the eight neighbour offsets of a grid whose row stride is vSizePole2, storing
' each in vFStep before calling dShablon1D for both sides. The record methods copy v-fields that
' other code must fill first, write them into the row at the current count and then advance that
' count. All state passes through myGlobalData and the class flags, so the order of calls decides
' what each row holds.
Partial Public Class myPriv1

    Private Function fIf1(ByVal n As Integer, ByVal k As Integer) As Integer
        ' Both counters are tested, so once either table has passed BLOCK_SIZE5 nothing is written
        ' to either table.
        If myGlobalData.vNumPozicIgrok12 > myGlobalData.BLOCK_SIZE5 Then Exit Function
        If myGlobalData.vNumPozicProtivnik12 > myGlobalData.BLOCK_SIZE5 Then Exit Function
        ' Values are copied at call time, so v3 to v12 and vFlagClose must already hold the data
        ' for this row; column 0 is the caller's k.
        If n = 1 Then
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 0) = k
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 1) = myGlobalData.v6
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 2) = myGlobalData.v7
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 3) = myGlobalData.v8
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 4) = myGlobalData.v3
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 5) = myGlobalData.v4
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 6) = myGlobalData.v11
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 7) = myGlobalData.v12
            myGlobalData.vPozicProtivnik12(myGlobalData.vNumPozicProtivnik12, 8) = myGlobalData.vFlagClose
            ' The counter is advanced only after all nine columns are filled, so it keeps pointing
            ' at the next free row.
            myGlobalData.vNumPozicProtivnik12 += 1
            ' vFlag1 records that at least one Protivnik row was stored; this method sets it but
            ' never clears it.
            vFlag1 = 1
        End If
        ' Any n other than 1 or 2 passes both checks and writes nothing.
        If n = 2 Then
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 0) = k
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 1) = myGlobalData.v6
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 2) = myGlobalData.v7
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 3) = myGlobalData.v8
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 4) = myGlobalData.v3
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 5) = myGlobalData.v4
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 6) = myGlobalData.v11
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 7) = myGlobalData.v12
            myGlobalData.vPozicIgrok12(myGlobalData.vNumPozicIgrok12, 8) = myGlobalData.vFlagClose
            myGlobalData.vNumPozicIgrok12 += 1
            ' vFlag2 is the Igrok counterpart of vFlag1 and is likewise only ever set here.
            vFlag2 = 1
        End If
    End Function
    Private Sub fIf1BBBPlusB(ByVal n As Integer)
        ' These tables use the BLOCK_SIZE limit, and as above a full table on either side blocks
        ' writes to both.
        If myGlobalData.vNumPozicIgrok28 > myGlobalData.BLOCK_SIZE Then Exit Sub
        If myGlobalData.vNumPozicProtivnik28 > myGlobalData.BLOCK_SIZE Then Exit Sub
        If n = 1 Then
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 0) = myGlobalData.v5
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 1) = myGlobalData.v9
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 2) = myGlobalData.v10
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 3) = myGlobalData.v13
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 4) = myGlobalData.v14
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 5) = myGlobalData.v3
            myGlobalData.vPozicProtivnik28(myGlobalData.vNumPozicProtivnik28, 6) = myGlobalData.v4
            myGlobalData.vNumPozicProtivnik28 += 1
            ' Only the Protivnik branch raises vFlagProtection and vFlagProtection2; the Igrok
            ' branch stores its row without touching any flag.
            myGlobalData.vFlagProtection = 1
            myGlobalData.vFlagProtection2 = 1
        End If
        If n = 2 Then
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 0) = myGlobalData.v5
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 1) = myGlobalData.v9
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 2) = myGlobalData.v10
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 3) = myGlobalData.v13
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 4) = myGlobalData.v14
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 5) = myGlobalData.v3
            myGlobalData.vPozicIgrok28(myGlobalData.vNumPozicIgrok28, 6) = myGlobalData.v4
            myGlobalData.vNumPozicIgrok28 += 1
        End If
    End Sub
    ''' <summary>
    ''' Builds 11-column rows led by the two caller values k and k2, then v2 and the same fields as
    ''' fIf1 in a different order, capped by BLOCK_SIZE3; it sets no flags.
    ''' </summary>
    Private Function fIf1_4Z(ByVal n As Integer, ByVal k As Integer, ByVal k2 As Integer) As Integer
        If myGlobalData.vNumPozicIgrok13 > myGlobalData.BLOCK_SIZE3 Then Exit Function
        If myGlobalData.vNumPozicProtivnik13 > myGlobalData.BLOCK_SIZE3 Then Exit Function
        If n = 1 Then
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 0) = k
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 1) = k2
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 2) = myGlobalData.v2
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 3) = myGlobalData.v6
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 4) = myGlobalData.v7
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 5) = myGlobalData.v8
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 6) = myGlobalData.v11
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 7) = myGlobalData.v12
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 8) = myGlobalData.v3
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 9) = myGlobalData.v4
            myGlobalData.vPozicProtivnik13(myGlobalData.vNumPozicProtivnik13, 10) = myGlobalData.vFlagClose
            myGlobalData.vNumPozicProtivnik13 += 1
        End If
        If n = 2 Then
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 0) = k
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 1) = k2
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 2) = myGlobalData.v2
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 3) = myGlobalData.v6
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 4) = myGlobalData.v7
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 5) = myGlobalData.v8
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 6) = myGlobalData.v11
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 7) = myGlobalData.v12
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 8) = myGlobalData.v3
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 9) = myGlobalData.v4
            myGlobalData.vPozicIgrok13(myGlobalData.vNumPozicIgrok13, 10) = myGlobalData.vFlagClose
            myGlobalData.vNumPozicIgrok13 += 1
        End If
    End Function
    Private Sub fPriv1_M()
        ' The loop counters are fields of myGlobalData, not locals, so their values stay there
        ' after each step and after the loops finish.
        For myGlobalData.vj = -1 To 1
            For myGlobalData.vi = -1 To 1
                ' The centre cell (0, 0) is skipped because its offset would be zero and point
                ' back at the starting cell.
                If myGlobalData.vj = 0 And myGlobalData.vi = 0 Then

                Else
                    ' Turns a row and column step into one linear offset; with vSizePole2 = 20, vj
                    ' = -1 and vi = 1 give -19, vj = 1 and vi = -1 give 19, and vj = 0 and vi = 1
                    ' give 1, for eight offsets in all.
                    myGlobalData.vFStep = myGlobalData.vSizePole2 * myGlobalData.vj + myGlobalData.vi
                    ' vFStep is set before both calls, and Protivnik is handled before Igrok,
                    ' passing 1 and 2, the same codes the record methods use.
                    dShablon1D(myGlobalData.Protivnik, 1)
                    dShablon1D(myGlobalData.Igrok, 2)
                End If
            Next
        Next
    End Sub
End Class
