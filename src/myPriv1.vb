Partial Public Class myPriv1
    ''' <summary>
    ''' Result code set by fPriv1_Main: 1 when fCorrectCoursesOnATextFile, fPravilniyHod1 to
    ''' fPravilniyHod4 or fFirst decided, 4 after fProtection1 to fProtection3, 5 after fAttack, and
    ''' 0 when no stage produced a cell.
    ''' </summary>
    Public vFlag As Integer
    Private vFlag1 As Integer
    Private vFlag2 As Integer
    Private vFlagError As Integer
    ''' <summary>
    ''' vNumHod is only computed in fPriv1_Main, right after fKolvoX0, as the sum of vNumX and
    ''' vNum0.
    ''' </summary>
    Private vNumX As Integer, vNum0 As Integer, vNumHod As Integer
    Private vT1 As Integer, vD1 As Integer
    ''' <summary>
    ''' Reset to 0 at the start of fPriv1_Main; it must still be 0 for fAttack to be tried.
    ''' </summary>
    Private vFlagF As Integer

    ''' <summary>
    ''' Runs a fixed sequence of analysis passes, then a chain of move-choosing stages. Each stage
    ''' may raise vFlag3; the first one that does ends the routine, with vFlag recording which stage
    ''' decided. Each such exit also sets vPozicProtivnik to -1.
    ''' </summary>
    Public Sub fPriv1_Main()
        ' vFlag3 is cleared first so that every later test of it sees only a result raised during
        ' this call; without this a stale 1 would end the routine at the first check.
        vFlag = 0 : vFlag1 = 0 : vFlag2 = 0 : vFlag3 = 0 : vFlagF = 0
        ' These counters are zeroed before the passes run; the lists for 15, 20, 30, 33 and 36 are
        ' read or sorted later but are not reset here.
        vNumPozicProtivnik12 = 0 : vNumPozicIgrok12 = 0
        vNumPozicProtivnik13 = 0 : vNumPozicIgrok13 = 0
        vNumPozicProtivnik25 = 0 : vNumPozicIgrok25 = 0
        vNumPozicProtivnik28 = 0 : vNumPozicIgrok28 = 0
        vNumPozicProtivnik29 = 0 : vNumPozicIgrok29 = 0
        vNumPozicProtivnik32 = 0 : vNumPozicIgrok32 = 0
        vNumPozicProtivnik44 = 0 : vNumPozicIgrok44 = 0
        vNumPozicProtivnik45 = 0 : vNumPozicIgrok45 = 0
        vNumPozicProtivnik46 = 0 : vNumPozicIgrok46 = 0
        vNumPozicProtivnik47 = 0 : vNumPozicIgrok47 = 0
        vNumPozicProtivnik50 = 0 : vNumPozicIgrok50 = 0
        vNumPozicProtivnik52 = 0 : vNumPozicIgrok52 = 0
        vNumPozicProtivnik53 = 0 : vNumPozicIgrok53 = 0
        vNumPozicProtivnik54 = 0 : vNumPozicIgrok54 = 0
        vNumPozicProtivnik55 = 0 : vNumPozicIgrok55 = 0
        vNumPozicProtivnik56 = 0 : vNumPozicIgrok56 = 0
        vNumPozicProtivnik57 = 0 : vNumPozicIgrok57 = 0

        ' fValues1_1D and fPriv1_M run before fKolvoX0, and vNumHod is derived from vNumX and
        ' vNum0 right after it, so 4 and 3 give a move count of 7.
        Call fValues1_1D()
        Call fPriv1_M()
        Call fKolvoX0() : vNumHod = vNumX + vNum0
        ' Only when vSizePole2 is 15 is the text-file correction tried; if it raises vFlag3, the
        ' routine leaves with vFlag 1 before any other pass runs.
        If vSizePole2 = 15 Then
            Call fCorrectCoursesOnATextFile()
            If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 1 : Exit Sub
        End If
        ' These passes always run, in this order, and vFlag3 is not tested between them.
        Call fClosingCagesPlugDagger()
        Call f33_K3()
        Call fMass59()
        Call fFineTuning3()
        Call fFineTuning2()
        Call fFineTuning()
        Call f2FineTuning()
        ' The 36 and 54 lists for both sides are sorted with fSort2M before the ten
        ' fDangerousCagesAtDagger passes run.
        Call f.fSort2M(vPozicIgrok36, 2, 0, vNumPozicIgrok36, 1, 1)
        Call f.fSort2M(vPozicProtivnik36, 2, 0, vNumPozicProtivnik36, 1, 1)
        Call f.fSort2M(vPozicIgrok54, 2, 0, vNumPozicIgrok54, 1, 1)
        Call f.fSort2M(vPozicProtivnik54, 2, 0, vNumPozicProtivnik54, 1, 1)
        Call fDangerousCagesAtDagger()
        Call fDangerousCagesAtDagger2()
        Call fDangerousCagesAtDagger3()
        Call fDangerousCagesAtDagger4()
        Call fDangerousCagesAtDagger5()
        Call fDangerousCagesAtDagger6()
        Call fDangerousCagesAtDagger7()
        Call fDangerousCagesAtDagger8()
        Call fDangerousCagesAtDagger9()
        Call fDangerousCagesAtDagger10()
        Call f23Z()
        Call fClosingCagesPlugDagger_CentreCrossedPlug2Zero()
        Call f2F_3Z()
        ' From here on each stage is followed by a vFlag3 test, so stage order sets priority:
        ' fPravilniyHod1 and 2 come before any protection, and fPravilniyHod3 and fFirst only run
        ' if protection and attack found nothing.
        Call fPravilniyHod1()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 1 : Exit Sub
        Call fPravilniyHod2()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 1 : Exit Sub
        Call fProtection1()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 4 : Exit Sub
        ' And binds tighter than Or, so fAttack is tried when Protivnik is "+", or when Protivnik
        ' is "0" and vNumPozicProtivnik33 is 0; with Protivnik "0" and one entry in list 33 it is
        ' skipped. Both vFlagF and vFlagProtection must also be 0.
        If vFlagF = 0 And vFlagProtection = 0 And (Protivnik = "+" Or vNumPozicProtivnik33 = 0 And Protivnik = "0") Then
            Call fAttack()
            If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 5 : Exit Sub
        End If
        Call fProtection2()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 4 : Exit Sub
        Call fProtection3()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 4 : Exit Sub

        Call fPravilniyHod3()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 1 : Exit Sub

        ' fFirst returns -1 when it finds nothing; any other value is taken as the move. Unlike
        ' the other exits, this one leaves vPozicProtivnik unchanged.
        vPozicIgrok = fFirst() : If vPozicIgrok <> -1 Then vFlag = 1 : Exit Sub

        ' Every earlier assignment to vFlag is followed by Exit Sub, so vFlag is still 0 here and
        ' fPravilniyHod4 runs whenever this line is reached.
        If vFlag = 0 Then Call fPravilniyHod4()
        If vFlag3 = 1 Then vPozicProtivnik = -1 : vFlag = 1 : Exit Sub

        ' vFlag3 is 0 at this point, because a 1 already left at the previous line; so vPozicIgrok
        ' becomes -1 and vFlag 0 to report that no move was chosen.
        If vFlag3 = 0 Then vPozicIgrok = -1 : vFlag = 0 : Exit Sub
    End Sub

    ''' <summary>
    ''' Searches, only when Protivnik is "0", for a chain of linked rows across the
    ''' vPozicProtivnik20, 13, 15 and 30 lists. Each level keeps a row only when fAdvantage_prize_4Z
    ''' is False for its checked cells. When a full chain is found and fCourseIsResolved_2 accepts
    ''' its cell, that cell becomes vPozicIgrok, vFlag3 is set to 1 and the search ends. The
    ''' Label...Continue jumps act as Continue for the loop just above each label, so loop order
    ''' decides which chain wins.
    ''' </summary>
    Private Sub fProtection_14Z_11B_Plus_11B_24Z_Plus_11B_12_Plus_12_22_34Z_14_Plus_12_32_Plus_22_32()
        Dim vTest As Integer
        ' Passed to fCourseIsResolved_2 as its second argument in the final check.
        Const vCourseResolve As Integer = 2
        If Protivnik = "0" Then
            For i As Integer = 0 To vNumPozicProtivnik20 - 1
                Dim vRX1 As Integer = vPozicProtivnik20(i, 0)
                Dim vRX2 As Integer = vPozicProtivnik20(i, 1)

                Dim vR1 As Integer = vPozicProtivnik20(i, 3)
                Dim vR2 As Integer = vPozicProtivnik20(i, 4)
                Dim vR3 As Integer = vPozicProtivnik20(i, 5)

                ' Outer row: cell 0 is vRX1 and cell 1 is vRX2; the row is skipped when
                ' fAdvantage_prize_4Z(vRX2) is True.
                If Not f2.fAdvantage_prize_4Z(vRX2) Then
                    For k1 As Integer = 0 To vNumPozicProtivnik13 - 1
                        Dim v1 As Integer = vPozicProtivnik13(k1, 0), v2 As Integer = vPozicProtivnik13(k1, 3), v3 As Integer = vPozicProtivnik13(k1, 4), v4 As Integer = vPozicProtivnik13(k1, 5)
                        ' vTest becomes 1 when vRX1 equals any of columns 0, 3, 4 or 5 of the
                        ' list-13 row.
                        Select Case vRX1
                            Case v1, v2, v3, v4
                                vTest = 1
                            Case Else : vTest = 0
                        End Select
                        If vTest <> 0 Then
                            Dim vR11 As Integer = vPozicProtivnik13(k1, 0), vR12 As Integer = vPozicProtivnik13(k1, 3), vR13 As Integer = vPozicProtivnik13(k1, 4), vR14 As Integer = vPozicProtivnik13(k1, 5)
                            Dim vR5 As Integer = vPozicProtivnik13(k1, 8), vR6 As Integer = vPozicProtivnik13(k1, 9)
                            ' Columns 8 and 9 of the list-13 row must both give False from
                            ' fAdvantage_prize_4Z.
                            If Not f2.fAdvantage_prize_4Z(vR5) And Not f2.fAdvantage_prize_4Z(vR6) Then
                                Dim vTest1 As Integer = 0, v1a As Integer, v1b As Integer, v1c As Integer
                                ' Keeps the three cells of the list-13 row other than vRX1; the
                                ' first match wins. For example, if vRX1 equals v2, then v1a, v1b
                                ' and v1c are v1, v3 and v4.
                                If vTest1 = 0 Then If vRX1 = v1 Then v1a = v2 : v1b = v3 : v1c = v4 : vTest1 = 1
                                If vTest1 = 0 Then If vRX1 = v2 Then v1a = v1 : v1b = v3 : v1c = v4 : vTest1 = 1
                                If vTest1 = 0 Then If vRX1 = v3 Then v1a = v1 : v1b = v2 : v1c = v4 : vTest1 = 1
                                If vTest1 = 0 Then If vRX1 = v4 Then v1a = v1 : v1b = v2 : v1c = v3 : vTest1 = 1
                                If vTest1 = 1 Then
                                    If True Then 'CourseCandidate_18_12_14_22_24_34
                                        ' Second list-20 row: its cell 0 must be one of the three
                                        ' remaining cells, otherwise the jump moves to the next
                                        ' i1.
                                        For i1 As Integer = 0 To vNumPozicProtivnik20 - 1
                                            Dim vCell1 As Integer = vPozicProtivnik20(i1, 0)
                                            Select Case vCell1
                                                Case v1a, v1b, v1c
                                                Case Else : GoTo LabelExit2Continue1
                                            End Select
                                            Dim v2a As Integer = vPozicProtivnik20(i1, 0), v2b As Integer = vPozicProtivnik20(i1, 1)
                                            Dim vR21 As Integer = vPozicProtivnik20(i1, 3), vR22 As Integer = vPozicProtivnik20(i1, 4), vR23 As Integer = vPozicProtivnik20(i1, 5)
                                            ' The outer pair itself is skipped here, whichever way
                                            ' round its two cells appear.
                                            If v2a = vRX1 And v2b = vRX2 Or v2a = vRX2 And v2b = vRX1 Then GoTo LabelExit2Continue1
                                            If Not f2.fAdvantage_prize_4Z(v2b) Then
                                                Dim vTest2 As Integer = 0, v3a As Integer, v3b As Integer
                                                ' Keeps the two cells not matched by vCell1; for
                                                ' example, vCell1 = v1b leaves v3a = v1a and v3b =
                                                ' v1c.
                                                If vTest2 = 0 Then If vCell1 = v1a Then v3a = v1b : v3b = v1c : vTest2 = 1
                                                If vTest2 = 0 Then If vCell1 = v1b Then v3a = v1a : v3b = v1c : vTest2 = 1
                                                If vTest2 = 0 Then If vCell1 = v1c Then v3a = v1a : v3b = v1b : vTest2 = 1
                                                If vTest2 = 1 Then
                                                    If True Then 'CourseCandidate_18_12_22
                                                        ' A list-15 row must start at v3a or v3b. Its
                                                        ' columns 1 and 2 become v4a and v4b, column 3
                                                        ' becomes vRa5, and columns 6 and 7 must both give
                                                        ' False from fAdvantage_prize_4Z.
                                                        For i2 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                            Dim vCell2 As Integer = vPozicProtivnik15(i2, 0)
                                                            Select Case vCell2
                                                                Case v3a, v3b
                                                                Case Else : GoTo LabelExit3Continue2
                                                            End Select
                                                            Dim vRa50 As Integer = vPozicProtivnik15(i2, 0), v4a As Integer = vPozicProtivnik15(i2, 1), v4b As Integer = vPozicProtivnik15(i2, 2)
                                                            Dim vRa51 As Integer = vPozicProtivnik15(i2, 6), vRa52 As Integer = vPozicProtivnik15(i2, 7)
                                                            Dim vRa5 As Integer = vPozicProtivnik15(i2, 3)
                                                            If Not f2.fAdvantage_prize_4Z(vRa51) And Not f2.fAdvantage_prize_4Z(vRa52) Then
                                                                Dim vTest3 As Integer = 0, v31 As Integer
                                                                If vTest3 = 0 Then If vCell2 = v3a Then v31 = v3b : vTest3 = 1
                                                                If vTest3 = 0 Then If vCell2 = v3b Then v31 = v3a : vTest3 = 1
                                                                If vTest3 = 1 Then
                                                                    If True Then 'CourseCandidate_18_12_22_24_34Z_14_22_32
                                                                        ' A second list-15 row must start at v4a or v4b. It
                                                                        ' passes only if its column 3 differs from vRa5 and
                                                                        ' its columns 6 and 7 give False.
                                                                        For i3 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                            Dim vCell3 As Integer = vPozicProtivnik15(i3, 0)
                                                                            Select Case vCell3
                                                                                Case v4a, v4b
                                                                                Case Else : GoTo LabelExit4Continue3
                                                                            End Select
                                                                            Dim vRb50 As Integer = vPozicProtivnik15(i3, 0), v5a As Integer = vPozicProtivnik15(i3, 1), v5b As Integer = vPozicProtivnik15(i3, 2)
                                                                            Dim vRb51 As Integer = vPozicProtivnik15(i3, 6), vRb52 As Integer = vPozicProtivnik15(i3, 7)
                                                                            Dim vRb5 As Integer = vPozicProtivnik15(i3, 3)
                                                                            If vRb5 <> vRa5 And Not f2.fAdvantage_prize_4Z(vRb51) And Not f2.fAdvantage_prize_4Z(vRb52) Then
                                                                                Dim vTest4 As Integer = 0, v41 As Integer
                                                                                ' v41 is whichever of v4a and v4b this second row
                                                                                ' did not start at; the sixth link is looked up from
                                                                                ' it.
                                                                                If vTest4 = 0 Then If vCell3 = v4a Then v41 = v4b : vTest4 = 1
                                                                                If vTest4 = 0 Then If vCell3 = v4b Then v41 = v4a : vTest4 = 1
                                                                                If vTest4 = 1 Then
                                                                                    If True Then 'CourseCandidate_14_22_32
                                                                                        ' The list-20 row whose cell 0 is vRb50, the start
                                                                                        ' cell of the second list-15 row, supplies the
                                                                                        ' candidate move vRX3.
                                                                                        For i4 As Integer = 0 To vNumPozicProtivnik20 - 1
                                                                                            Dim vCell4 As Integer = vPozicProtivnik20(i4, 0)
                                                                                            If vCell4 = vRb50 Then
                                                                                                Dim vRX3 As Integer = vPozicProtivnik20(i4, 0), vRX4 As Integer = vPozicProtivnik20(i4, 1)
                                                                                                Dim vR41 As Integer = vPozicProtivnik20(i4, 3), vR42 As Integer = vPozicProtivnik20(i4, 4), vR43 As Integer = vPozicProtivnik20(i4, 5)
                                                                                                ' A row that repeats the outer pair or the second
                                                                                                ' pair, in either order, is skipped.
                                                                                                If vRX3 = vRX1 And vRX4 = vRX2 Or vRX3 = vRX2 And vRX4 = vRX1 Or vRX3 = v2a And vRX4 = v2b Or vRX3 = v2b And vRX4 = v2a Or vRX3 = v2a And vRX4 = v2b Or vRX3 = v2b And vRX4 = v2a Or vRX3 = v2a And vRX4 = v2b Or vRX3 = v2b And vRX4 = v2a Then GoTo LabelExit5Continue4
                                                                                                ' fPosRoundPos(vRX3, vRX4) must be True and
                                                                                                ' fAdvantage_prize_4Z(vRX4) False.
                                                                                                If f2.fPosRoundPos(vRX3, vRX4) And Not f2.fAdvantage_prize_4Z(vRX4) Then
                                                                                                    ' List 30 is used only as a membership test on
                                                                                                    ' vRb50; the inner search repeats for each matching
                                                                                                    ' row, but the first success exits.
                                                                                                    For i5 As Integer = 0 To vNumPozicProtivnik30 - 1
                                                                                                        Dim vCell5 As Integer = vPozicProtivnik30(i5, 0)
                                                                                                        If vCell5 = vRb50 Then
                                                                                                            ' A third list-15 row must start at v41 and have a
                                                                                                            ' column 3 that differs from both vRa5 and vRb5.
                                                                                                            For i6 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                                                                Dim vCell6 As Integer = vPozicProtivnik15(i6, 0)
                                                                                                                If vCell6 = v41 Then
                                                                                                                    Dim vRc50 As Integer = vPozicProtivnik15(i6, 0), v6a As Integer = vPozicProtivnik15(i6, 1), v6b As Integer = vPozicProtivnik15(i6, 2)
                                                                                                                    Dim vRc51 As Integer = vPozicProtivnik15(i6, 6), vRc52 As Integer = vPozicProtivnik15(i6, 7)
                                                                                                                    Dim vRc5 As Integer = vPozicProtivnik15(i6, 3)
                                                                                                                    If vRc5 <> vRa5 And vRc5 <> vRb5 Then
                                                                                                                        Dim vTest5 As Integer = 0, v61 As Integer, v62 As Integer
                                                                                                                        If vTest5 = 0 Then If v6a = v5a Then v61 = v5b : v62 = v6b : vTest5 = 1
                                                                                                                        If vTest5 = 0 Then If v6a = v5b Then v61 = v5a : v62 = v6b : vTest5 = 1
                                                                                                                        If vTest5 = 0 Then If v6b = v5a Then v61 = v5b : v62 = v6a : vTest5 = 1
                                                                                                                        If vTest5 = 0 Then If v6b = v5b Then v61 = v5a : v62 = v6a : vTest5 = 1
                                                                                                                        If vTest5 = 1 Then
                                                                                                                            If Not f2.fAdvantage_prize_4Z(v61) And Not f2.fAdvantage_prize_4Z(v62) Then
                                                                                                                                Dim vTest6 As Integer = 0, v63 As Integer
                                                                                                                                ' vRX2 from the outer row must appear in column 6 or
                                                                                                                                ' 7 of the third list-15 row; v63 is the other of
                                                                                                                                ' those two columns.
                                                                                                                                If vTest6 = 0 Then If vRc51 = vRX2 Then v63 = vRc52 : vTest6 = 1
                                                                                                                                If vTest6 = 0 Then If vRc52 = vRX2 Then v63 = vRc51 : vTest6 = 1
                                                                                                                                If vTest6 = 1 Then
                                                                                                                                    ' Last gate: v63 must give False from
                                                                                                                                    ' fAdvantage_prize_4Z and fCourseIsResolved_2(vRX3,
                                                                                                                                    ' 2) must be True. The first chain that passes
                                                                                                                                    ' returns vRX3 through vPozicIgrok with vFlag3 = 1,
                                                                                                                                    ' and the nested loops are not finished.
                                                                                                                                    If Not f2.fAdvantage_prize_4Z(v63) Then If f2.fCourseIsResolved_2(vRX3, vCourseResolve) Then vPozicIgrok = vRX3 : vFlag3 = 1 : Exit Sub
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            Next i6
                                                                                                        End If
                                                                                                    Next i5
                                                                                                End If
                                                                                            End If
LabelExit5Continue4:
                                                                                        Next i4
                                                                                    End If
                                                                                End If
                                                                            End If
LabelExit4Continue3:
                                                                        Next i3
                                                                    End If
                                                                End If
                                                            End If
LabelExit3Continue2:
                                                        Next i2
                                                    End If
                                                End If
                                            End If
LabelExit2Continue1:
                                        Next i1
                                    End If
                                End If
                            End If
                        End If
                    Next k1
                End If
            Next i
        End If
    End Sub
End Class
