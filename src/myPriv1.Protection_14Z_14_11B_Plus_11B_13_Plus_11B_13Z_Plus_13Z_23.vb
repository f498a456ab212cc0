' Four private routines scan shared tables of rows, each read as vPozic...(row, column) with a
' matching row count in vNum..., to pick one board position. Whenever a routine settles on a
' position it writes it to vPozicIgrok and sets vFlag3 to 1; when nothing qualifies, both fields
' keep whatever they held before. fMass40_Advantage_prize and f2F_Advantage_prize score every
' candidate row and keep the best one. The two fProtection routines chain rows across the
' vPozicProtivnik tables, linking them by column-0 keys, and they return at the first chain that
' passes every check, so row order decides their result. All four routines depend on the tables
' and counts being filled before they are called.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    '2gr. + ***
    Private Sub fMass40_Advantage_prize()

        Dim vVar1, vPozTemp, vN1, vN2, vN3, i As Integer

        ' The whole scan runs only when Igrok holds "+". For any other value the routine returns
        ' without touching vPozicIgrok or vFlag3.
        If Igrok = "+" Then
            ' vN1 holds the best position found so far, with -1 meaning none, and vN2 holds its
            ' score. Because vN2 starts at 0 and the comparison below uses <=, the first row that
            ' passes the f2.fAdvantage_loss_2 test is taken even when its score is 0.
            vN1 = -1
            vN2 = 0
            ' Rows 0 to vNumPozicIgrok40 - 1 are scanned. When the count is 0 the body never runs
            ' and no position is chosen.
            For vVar1 = 0 To vNumPozicIgrok40 - 1
                ' Column 0 is the candidate position. Column 1 is used only for the rejection test
                ' below.
                vPozTemp = vPozicIgrok40(vVar1, 0)
                vN3 = vPozicIgrok40(vVar1, 1)
                ' A row is skipped outright when f2.fAdvantage_loss_2 returns True for its
                ' column-1 value, whatever its score would have been.
                If Not f2.fAdvantage_loss_2(vN3) Then
                    ' The score is the value f2.fCountSymbolsInRadius returns for the candidate
                    ' with radius 3 and the symbol ".".
                    i = f2.fCountSymbolsInRadius(vPozTemp, 3, ".")
                    ' With <= a later row wins ties. For example, scores 4, 6, 6 for rows 0, 1, 2
                    ' keep the position from row 2.
                    If vN2 <= i Then
                        vN2 = i
                        vN1 = vPozTemp
                    End If
                End If
            Next vVar1
            ' Only a found candidate is published. The -1 sentinel means that no row passed the
            ' test.
            If (vN1 <> -1) Then
                vPozicIgrok = vN1
                vFlag3 = 1
                Exit Sub
            Else
            End If
        Else
        End If
    End Sub

    '2gr. ***
    Private Sub f2F_Advantage_prize()

        Dim vVar1, vPozTemp, vN1, vN2, vSym, i, vN3, vN4 As Integer

        ' Unlike fMass40_Advantage_prize, this routine runs for any value of Igrok. i tracks the
        ' highest column-1 value among the rows admitted so far.
        vN1 = -1
        vN2 = 0
        i = 0
        For vVar1 = 0 To vNumPozicIgrok54 - 1
            vPozTemp = vPozicIgrok54(vVar1, 0)
            vN3 = vPozicIgrok54(vVar1, 1)
            ' vSym adds the counts f2.fCountSymbolsInRadius returns at radius 1 for the Igrok
            ' symbol and for the Protivnik symbol. A row is considered only when this sum is
            ' positive.
            vSym = f2.fCountSymbolsInRadius(vPozTemp, 1, Igrok) + f2.fCountSymbolsInRadius(vPozTemp, 1, Protivnik)
            ' i is raised to every admitted row's column-1 value, even when the radius-2 test
            ' below then fails. A row is therefore examined only if its column-1 value is at least
            ' as large as that of every earlier admitted row. With column-1 values 2, 5, 3, row 2
            ' is never examined, because 5 <= 3 is false. Since i starts at 0, a row with a
            ' negative column-1 value is never examined.
            If (i <= vN3) And (vSym > 0) Then
                i = vN3
                vN4 = f2.fCountSymbolsInRadius(vPozTemp, 2, Igrok)
                ' vN3 is reused here. Its column-1 value has already been consumed by the update
                ' of i, and it now holds the "." count at radius 2.
                vN3 = f2.fCountSymbolsInRadius(vPozTemp, 2, ".")
                ' A row qualifies only when that "." count is above 7. Among qualifying rows, the
                ' highest Igrok count at radius 2 wins, and a later row wins a tie.
                If (vN2 <= vN4) And (vN3 > 7) Then
                    vN2 = vN4
                    vN1 = vPozTemp
                End If
            End If
        Next vVar1
        ' As in fMass40_Advantage_prize, the result is written only when some row qualified.
        If (vN1 <> -1) Then
            vPozicIgrok = vN1
            vFlag3 = 1
            Exit Sub
        End If
    End Sub

    'ЗАЩИТА

    '14Z_14_11B_Plus_11B_13_Plus_11B_13Z_Plus_13Z_23    '3q1+****
    Private Sub fProtection_14Z_14_11B_Plus_11B_13_Plus_11B_13Z_Plus_13Z_23()

        ' Several variables are reused at different nesting depths, among them vVar3, vN4, vN6,
        ' vN10, vN11, vN12 and vN16. Each value is consumed at its own level before a deeper loop
        ' overwrites it, so a read or test moved below a deeper loop would see another row's data.
        Dim vVar1, vVar2, vNPozTek, vVar3, vVar4, vVar5, vVar6, vVar7, vVar8, vVar9 As Integer
        Dim vFlag2, vN1, vN2, vN3, vN4, vN5, vN6, vN7, vN8, vN9, vN10, vN11, vN12, vN13, vN14, vN15, vN16, vN17, vN18, vN19, vN20, vN21, vN22 As Integer
        Dim vN23, vN24 As Integer

        ' Each vPozicProtivnik20 row supplies a candidate, vNPozTek from column 0, and its
        ' partner, vN4 from column 1. The routine returns at the first candidate that completes
        ' the whole chain.
        For vVar1 = 0 To vNumPozicProtivnik20 - 1
            vNPozTek = vPozicProtivnik20(vVar1, 0)
            vN4 = vPozicProtivnik20(vVar1, 1)
            vN9 = vPozicProtivnik20(vVar1, 3)
            vN14 = vPozicProtivnik20(vVar1, 4)
            vN19 = vPozicProtivnik20(vVar1, 5)
            ' The candidate and its partner must pass f2.fPosRoundPos, and f2.fAdvantage_prize_4Z
            ' must return False for the partner.
            If f2.fPosRoundPos(vNPozTek, vN4) And Not f2.fAdvantage_prize_4Z(vN4) Then
                ' This loop only checks that vNPozTek occurs in column 0 of vPozicProtivnik30.
                ' Every matching row starts the same deeper search.
                For vVar2 = 0 To vNumPozicProtivnik30 - 1
                    vVar3 = vPozicProtivnik30(vVar2, 0)
                    If vVar3 = vNPozTek Then
                        For vVar4 = 0 To vNumPozicProtivnik13 - 1
                            vVar5 = vPozicProtivnik13(vVar4, 0)
                            vN6 = vPozicProtivnik13(vVar4, 3)
                            vN11 = vPozicProtivnik13(vVar4, 4)
                            vN16 = vPozicProtivnik13(vVar4, 5)
                            ' A vPozicProtivnik13 row is used when vNPozTek equals any of its
                            ' columns 0, 3, 4 or 5.
                            If vNPozTek = vVar5 Or vNPozTek = vN6 Or vNPozTek = vN11 Or vNPozTek = vN16 Then
                                vN3 = vPozicProtivnik13(vVar4, 0)
                                vN8 = vPozicProtivnik13(vVar4, 3)
                                vN13 = vPozicProtivnik13(vVar4, 4)
                                vN17 = vPozicProtivnik13(vVar4, 5)
                                vN20 = vPozicProtivnik13(vVar4, 8)
                                vN21 = vPozicProtivnik13(vVar4, 9)
                                ' f2.fAdvantage_prize_4Z must return False for both column 8 and
                                ' column 9 of that row.
                                If Not f2.fAdvantage_prize_4Z(vN20) And Not f2.fAdvantage_prize_4Z(vN21) Then
                                    ' vFlag2 is reset and then works as a first-match switch. The
                                    ' column holding vNPozTek is looked for in the order 0, 3, 4,
                                    ' 5, and the other three columns go to vN1, vN2 and vN7 in
                                    ' their original order. For example, columns 10, 20, 30, 40
                                    ' with vNPozTek = 30 give vN1 = 10, vN2 = 20 and vN7 = 40.
                                    vFlag2 = 0
                                    If vFlag2 = 0 Then
                                        If vNPozTek = vVar5 Then
                                            vN1 = vN6
                                            vN2 = vN11
                                            vN7 = vN16
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 0 Then
                                        If vNPozTek = vN6 Then
                                            vN1 = vVar5
                                            vN2 = vN11
                                            vN7 = vN16
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 0 Then
                                        If vNPozTek = vN11 Then
                                            vN1 = vVar5
                                            vN2 = vN6
                                            vN7 = vN16
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 0 Then
                                        If vNPozTek = vN16 Then
                                            vN1 = vVar5
                                            vN2 = vN6
                                            vN7 = vN11
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 1 Then
                                        If True Then
                                            ' The next rows come from vPozicProtivnik24, keyed in
                                            ' column 0 by any of vN1, vN2 or vN7. Their columns 2
                                            ' and 3 become the pair vN5, vN9, which later rows
                                            ' must not repeat.
                                            For vVar6 = 0 To vNumPozicProtivnik24 - 1
                                                vVar7 = vPozicProtivnik24(vVar6, 0)
                                                If vVar7 = vN1 Or vVar7 = vN2 Or vVar7 = vN7 Then
                                                    vN10 = vPozicProtivnik24(vVar6, 1)
                                                    vN15 = vPozicProtivnik24(vVar6, 4)
                                                    vN18 = vPozicProtivnik24(vVar6, 5)
                                                    vN5 = vPozicProtivnik24(vVar6, 2)
                                                    vN9 = vPozicProtivnik24(vVar6, 3)
                                                    vN12 = vPozicProtivnik24(vVar6, 0)
                                                    ' f2.fAdvantage_prize_4Z must return False for each
                                                    ' of columns 1, 4 and 5 of this row.
                                                    If Not f2.fAdvantage_prize_4Z(vN10) And Not f2.fAdvantage_prize_4Z(vN15) And Not f2.fAdvantage_prize_4Z(vN18) Then
                                                        ' The same switch passes the two keys this row did
                                                        ' not match to vN8 and vN13. For example, if vVar7 =
                                                        ' vN2, then vN8 = vN1 and vN13 = vN7.
                                                        vFlag2 = 0
                                                        If vFlag2 = 0 Then
                                                            If vVar7 = vN1 Then
                                                                vN8 = vN2
                                                                vN13 = vN7
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vVar7 = vN2 Then
                                                                vN8 = vN1
                                                                vN13 = vN7
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vVar7 = vN7 Then
                                                                vN8 = vN1
                                                                vN13 = vN2
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 1 Then
                                                            If True Then
                                                                ' The next rows come from vPozicProtivnik27, keyed
                                                                ' by vN8 or vN13. vN10 and vN16 are overwritten here
                                                                ' with columns 1 and 2, which are the keys for the
                                                                ' innermost loop.
                                                                For vVar8 = 0 To vNumPozicProtivnik27 - 1
                                                                    vVar3 = vPozicProtivnik27(vVar8, 0)
                                                                    If vVar3 = vN8 Or vVar3 = vN13 Then
                                                                        vN3 = vPozicProtivnik27(vVar8, 0)
                                                                        vN10 = vPozicProtivnik27(vVar8, 1)
                                                                        vN16 = vPozicProtivnik27(vVar8, 2)
                                                                        vN19 = vPozicProtivnik27(vVar8, 3)
                                                                        vN22 = vPozicProtivnik27(vVar8, 4)
                                                                        ' The row is rejected when its columns 3 and 4 form
                                                                        ' the same unordered pair as vN5, vN9. For example,
                                                                        ' (7, 9) matches both (7, 9) and (9, 7). Only the
                                                                        ' Else branch continues.
                                                                        If (vN19 = vN5 And vN22 = vN9) Or (vN19 = vN9 And vN22 = vN5) Then
                                                                        Else
                                                                            If True Then
                                                                                ' vN11 becomes whichever of vN8 or vN13 this row was
                                                                                ' not keyed by.
                                                                                vFlag2 = 0
                                                                                If vFlag2 = 0 Then
                                                                                    If vVar3 = vN8 Then
                                                                                        vN11 = vN13
                                                                                        vFlag2 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag2 = 0 Then
                                                                                    If vVar3 = vN13 Then
                                                                                        vN11 = vN8
                                                                                        vFlag2 = 1
                                                                                    End If
                                                                                End If
                                                                                If vFlag2 = 1 Then
                                                                                    ' f2.fAdvantage_prize_4Z must return False for that
                                                                                    ' remaining key before the innermost loop runs.
                                                                                    If Not f2.fAdvantage_prize_4Z(vN11) Then
                                                                                        ' The innermost loop returns to vPozicProtivnik24,
                                                                                        ' now keyed by vN10 or vN16 from the
                                                                                        ' vPozicProtivnik27 row. vN4, vN6, vN14, vN17 and
                                                                                        ' vN23 take this row's columns.
                                                                                        For vVar9 = 0 To vNumPozicProtivnik24 - 1
                                                                                            vVar3 = vPozicProtivnik24(vVar9, 0)
                                                                                            If vVar3 = vN10 Or vVar3 = vN16 Then
                                                                                                vN4 = vPozicProtivnik24(vVar9, 1)
                                                                                                vN14 = vPozicProtivnik24(vVar9, 4)
                                                                                                vN17 = vPozicProtivnik24(vVar9, 5)
                                                                                                vN6 = vPozicProtivnik24(vVar9, 2)
                                                                                                vN23 = vPozicProtivnik24(vVar9, 3)
                                                                                                vN24 = vPozicProtivnik24(vVar9, 0)
                                                                                                ' A row is rejected when its columns 2 and 3 repeat,
                                                                                                ' in either order, the pair vN5, vN9 or the pair
                                                                                                ' vN19, vN22.
                                                                                                If (vN6 = vN5 And vN23 = vN9) Or (vN6 = vN9 And vN23 = vN5) Or (vN6 = vN19 And vN23 = vN22) Or (vN6 = vN22 And vN23 = vN19) Or (vN6 = vN19 And vN23 = vN22) Or (vN6 = vN22 And vN23 = vN19) Then
                                                                                                Else
                                                                                                    ' vN11 must differ from both column 4 and column 5
                                                                                                    ' of the row, and f2.fAdvantage_prize_4Z must return
                                                                                                    ' False for each of columns 1, 4 and 5.
                                                                                                    If Not vN11 = vN14 And Not vN11 = vN17 And Not f2.fAdvantage_prize_4Z(vN4) And Not f2.fAdvantage_prize_4Z(vN14) And Not f2.fAdvantage_prize_4Z(vN17) Then
                                                                                                        ' vN12 takes whichever of vN10 or vN16 did not key
                                                                                                        ' this row, replacing the column-0 value stored in
                                                                                                        ' vN12 earlier. f2.fAdvantage_prize_4Z must also
                                                                                                        ' return False for it.
                                                                                                        vFlag2 = 0
                                                                                                        If vFlag2 = 0 Then
                                                                                                            If vVar3 = vN10 Then
                                                                                                                vN12 = vN16
                                                                                                                vFlag2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFlag2 = 0 Then
                                                                                                            If vVar3 = vN16 Then
                                                                                                                vN12 = vN10
                                                                                                                vFlag2 = 1
                                                                                                            End If
                                                                                                        End If
                                                                                                        If vFlag2 = 1 Then
                                                                                                            If Not f2.fAdvantage_prize_4Z(vN12) Then
                                                                                                                ' Only after every structural check does
                                                                                                                ' f2.fCourseIsResolved_2, called with vNPozTek and
                                                                                                                ' 2, decide. A True result publishes vNPozTek and
                                                                                                                ' exits every loop at once. A False result lets the
                                                                                                                ' search continue with the next row.
                                                                                                                If f2.fCourseIsResolved_2(vNPozTek, 2) Then
                                                                                                                    vPozicIgrok = vNPozTek
                                                                                                                    vFlag3 = 1
                                                                                                                    Exit Sub
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    Else
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        Next vVar9
                                                                                    End If
                                                                                End If
                                                                            Else
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next vVar8
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next vVar6
                                        End If
                                    End If
                                End If
                            End If
                        Next vVar4
                    End If
                Next vVar2
            End If
        Next vVar1
    End Sub

    '14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_13_Plus_13_34Z    '3q1+****
    Private Sub fProtection_14Z_14_Plus_14Z_11B_Plus_11B_24Z_Plus_11B_13_Plus_13_34Z()

        Dim vVar1, vVar2, vNPozTek, vVar3, vVar4, vVar5, vVar6, vVar7, vVar8, vVar9 As Integer
        Dim vFlag2, vN1, vN2, vN3, vN4, vN5, vN6, vN7, vN8, vN9, vN10, vN11, vN12, vN13, vN14, vN15, vN16, vN17, vN18, vN19, vN20, vN21 As Integer
        Dim vN23, vN24, vN25, vN26, vN27 As Integer

        ' The chain here runs vPozicProtivnik20, then 30, then 13, then 20 again, then 24, then 20
        ' once more. As in the other protection routine, the first complete chain ends the search.
        For vVar1 = 0 To vNumPozicProtivnik20 - 1
            vNPozTek = vPozicProtivnik20(vVar1, 0)
            vN4 = vPozicProtivnik20(vVar1, 1)
            vN9 = vPozicProtivnik20(vVar1, 3)
            vN14 = vPozicProtivnik20(vVar1, 4)
            vN19 = vPozicProtivnik20(vVar1, 5)
            ' Here the partner vN4 only has to pass f2.fPosRoundPos together with the candidate.
            ' It is not tested with f2.fAdvantage_prize_4Z at this level.
            If f2.fPosRoundPos(vNPozTek, vN4) Then
                For vVar2 = 0 To vNumPozicProtivnik30 - 1
                    vVar3 = vPozicProtivnik30(vVar2, 0)
                    If vVar3 = vNPozTek Then
                        For vVar4 = 0 To vNumPozicProtivnik13 - 1
                            vVar5 = vPozicProtivnik13(vVar4, 0)
                            vN6 = vPozicProtivnik13(vVar4, 3)
                            vN11 = vPozicProtivnik13(vVar4, 4)
                            vN16 = vPozicProtivnik13(vVar4, 5)
                            ' The vPozicProtivnik13 row must contain the partner vN4, not
                            ' vNPozTek, in column 0, 3, 4 or 5. vN4 is never reassigned in the
                            ' deeper loops, so this comparison stays correct on every pass of
                            ' vVar4.
                            If vN4 = vVar5 Or vN4 = vN6 Or vN4 = vN11 Or vN4 = vN16 Then
                                vN3 = vPozicProtivnik13(vVar4, 0)
                                vN8 = vPozicProtivnik13(vVar4, 3)
                                vN13 = vPozicProtivnik13(vVar4, 4)
                                vN17 = vPozicProtivnik13(vVar4, 5)
                                vN20 = vPozicProtivnik13(vVar4, 8)
                                vN21 = vPozicProtivnik13(vVar4, 9)
                                ' Columns 8 and 9 are read, but this branch applies no test to
                                ' them, so every matching row reaches the switch.
                                If True Then
                                    ' The first-match switch works as before but keys on vN4. The
                                    ' three columns that do not hold it go to vN1, vN2 and vN7 in
                                    ' column order.
                                    vFlag2 = 0
                                    If vFlag2 = 0 Then
                                        If vN4 = vVar5 Then
                                            vN1 = vN6
                                            vN2 = vN11
                                            vN7 = vN16
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 0 Then
                                        If vN4 = vN6 Then
                                            vN1 = vVar5
                                            vN2 = vN11
                                            vN7 = vN16
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 0 Then
                                        If vN4 = vN11 Then
                                            vN1 = vVar5
                                            vN2 = vN6
                                            vN7 = vN16
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 0 Then
                                        If vN4 = vN16 Then
                                            vN1 = vVar5
                                            vN2 = vN6
                                            vN7 = vN11
                                            vFlag2 = 1
                                        End If
                                    End If
                                    If vFlag2 = 1 Then
                                        If True Then
                                            ' vPozicProtivnik20 is scanned again, this time for
                                            ' rows keyed by vN1, vN2 or vN7. Each such row must
                                            ' pass f2.fPosRoundPos with its own column 1, and
                                            ' f2.fAdvantage_prize_4Z must return False for that
                                            ' column.
                                            For vVar6 = 0 To vNumPozicProtivnik20 - 1
                                                vVar7 = vPozicProtivnik20(vVar6, 0)
                                                If vVar7 = vN1 Or vVar7 = vN2 Or vVar7 = vN7 Then
                                                    vN23 = vPozicProtivnik20(vVar6, 0)
                                                    vN10 = vPozicProtivnik20(vVar6, 1)
                                                    vN15 = vPozicProtivnik20(vVar6, 3)
                                                    vN18 = vPozicProtivnik20(vVar6, 4)
                                                    vN21 = vPozicProtivnik20(vVar6, 5)
                                                    If f2.fPosRoundPos(vN23, vN10) And Not f2.fAdvantage_prize_4Z(vN10) Then
                                                        ' The two keys this row did not match go to vN8 and
                                                        ' vN13, in the same order as in the switch above.
                                                        vFlag2 = 0
                                                        If vFlag2 = 0 Then
                                                            If vVar7 = vN1 Then
                                                                vN8 = vN2
                                                                vN13 = vN7
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vVar7 = vN2 Then
                                                                vN8 = vN1
                                                                vN13 = vN7
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 0 Then
                                                            If vVar7 = vN7 Then
                                                                vN8 = vN1
                                                                vN13 = vN2
                                                                vFlag2 = 1
                                                            End If
                                                        End If
                                                        If vFlag2 = 1 Then
                                                            If True Then
                                                                ' Rows of vPozicProtivnik24 keyed by vN8 or vN13
                                                                ' supply vN9 from column 1, which keys the last
                                                                ' loop. They also supply the pair vN5, vN10 from
                                                                ' columns 2 and 3, and vN14, vN17 from columns 4 and
                                                                ' 5. vN10 replaces the value tested one level up.
                                                                For vVar8 = 0 To vNumPozicProtivnik24 - 1
                                                                    vVar3 = vPozicProtivnik24(vVar8, 0)
                                                                    If vVar3 = vN8 Or vVar3 = vN13 Then
                                                                        vN9 = vPozicProtivnik24(vVar8, 1)
                                                                        vN14 = vPozicProtivnik24(vVar8, 4)
                                                                        vN17 = vPozicProtivnik24(vVar8, 5)
                                                                        vN5 = vPozicProtivnik24(vVar8, 2)
                                                                        vN10 = vPozicProtivnik24(vVar8, 3)
                                                                        vN12 = vPozicProtivnik24(vVar8, 0)
                                                                        If True Then
                                                                            ' vN11 becomes whichever of vN8 or vN13 this row did
                                                                            ' not match, and f2.fAdvantage_prize_4Z must return
                                                                            ' False for it.
                                                                            vFlag2 = 0
                                                                            If vFlag2 = 0 Then
                                                                                If vVar3 = vN8 Then
                                                                                    vN11 = vN13
                                                                                    vFlag2 = 1
                                                                                End If
                                                                            End If
                                                                            If vFlag2 = 0 Then
                                                                                If vVar3 = vN13 Then
                                                                                    vN11 = vN8
                                                                                    vFlag2 = 1
                                                                                End If
                                                                            End If
                                                                            If vFlag2 = 1 Then
                                                                                If Not f2.fAdvantage_prize_4Z(vN11) Then
                                                                                    ' The last loop looks for vPozicProtivnik20 rows
                                                                                    ' whose column 0 equals vN9.
                                                                                    For vVar9 = 0 To vNumPozicProtivnik20 - 1
                                                                                        vVar3 = vPozicProtivnik20(vVar9, 0)
                                                                                        If vVar3 = vN9 Then
                                                                                            vN24 = vPozicProtivnik20(vVar9, 1)
                                                                                            vN25 = vPozicProtivnik20(vVar9, 3)
                                                                                            vN6 = vPozicProtivnik20(vVar9, 4)
                                                                                            vN26 = vPozicProtivnik20(vVar9, 5)
                                                                                            ' This test requires a match rather than rejecting
                                                                                            ' one: vN5, vN10 must equal two different columns
                                                                                            ' among 3, 4 and 5, in either order. For example,
                                                                                            ' vN5 = 12 and vN10 = 8 match columns 3, 4, 5 = 8,
                                                                                            ' 30, 12 through vN5 = vN26 and vN10 = vN25.
                                                                                            ' f2.fAdvantage_prize_4Z must also return False for
                                                                                            ' column 1, vN24.
                                                                                            If ((vN5 = vN25 And vN10 = vN6) Or (vN5 = vN6 And vN10 = vN25) Or (vN5 = vN25 And vN10 = vN26) Or (vN5 = vN26 And vN10 = vN25) Or (vN5 = vN6 And vN10 = vN26) Or (vN5 = vN26 And vN10 = vN6)) And Not f2.fAdvantage_prize_4Z(vN24) Then
                                                                                                ' vN27 is whichever of vN14 or vN17 is not equal to
                                                                                                ' vN24. If neither equals vN24, vFlag2 stays 0 and
                                                                                                ' the row is dropped. If both equal it, vN14 is
                                                                                                ' tested first, so vN27 = vN17.
                                                                                                vFlag2 = 0
                                                                                                If vFlag2 = 0 Then
                                                                                                    If vN14 = vN24 Then
                                                                                                        vN27 = vN17
                                                                                                        vFlag2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vFlag2 = 0 Then
                                                                                                    If vN17 = vN24 Then
                                                                                                        vN27 = vN14
                                                                                                        vFlag2 = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vFlag2 = 1 Then
                                                                                                    ' f2.fAdvantage_prize_4Z must return False for vN27.
                                                                                                    If Not f2.fAdvantage_prize_4Z(vN27) Then
                                                                                                        ' f2.fCourseIsResolved_2 then makes the final
                                                                                                        ' decision with vNPozTek and 2. On True the
                                                                                                        ' candidate is published and the routine exits.
                                                                                                        ' Otherwise the loops continue, and with no complete
                                                                                                        ' chain vPozicIgrok and vFlag3 are left unchanged.
                                                                                                        If f2.fCourseIsResolved_2(vNPozTek, 2) Then
                                                                                                            vPozicIgrok = vNPozTek
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next vVar9
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next vVar8
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next vVar6
                                        End If
                                    End If
                                End If
                            End If
                        Next vVar4
                    End If
                Next vVar2
            End If
        Next vVar1
    End Sub

End Class
