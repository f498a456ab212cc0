' Two private searches over the class's shared position tables (vPozicProtivnik20, 24, 27, 15, 30
' and 13, each bounded by its vNumPozicProtivnik count) walk chains of nested loops. Each chain
' links a row in one table to rows in the next wherever chosen columns hold equal values. At each
' link the f2 checks fPosRoundPos and fAdvantage_prize_4Z filter rows, and a final
' fCourseIsResolved_2 call with argument 2 confirms the candidate. The first chain that passes
' writes its value to vPozicIgrok, sets vFlag3 to 1 and leaves the Sub; if none passes, both
' fields keep their earlier values. The tables and counts must be filled before either Sub runs,
' and a zero count skips its loop.
Option Strict Off
Option Explicit On

Partial Public Class myPriv1

    ''' <summary>
    ''' Chains the tables 20 to 24 to 27 to 15 to 15 to 20, and on success stores vARow27 (which
    ''' equals vARow24) in vPozicIgrok. Every row of each inner table is scanned for each outer
    ''' match, so the cost grows with the product of the table counts.
    ''' </summary>
    Private Sub fProtection_14Z_13_Plus_13_13Z_Plus_13Z_12_Plus_13Z_22_Plus_12_22_24Z()
        Dim vADel As Integer
        Dim vARound20, vARow20, vACol20, vAColNumber20, vARowNumber20 As Integer
        Dim vARoundVideoNijaNoProverka As Integer
        Dim vARow24, vACol24, vAColNumber24, vACol24A, vAColNumber24A, vARound24A As Integer
        Dim vARow27, vACol27, vACol27A, vAColNumber27A, vARowNumber27A As Integer
        Dim vARound15, vARow15, vACol15, vAColNumber15, vARowNumber15, vARow15A As Integer
        Dim vARound15B, vARow15B, vACol15B, vAColNumber15B, vARowNumber15B, vARow15AB As Integer
        Dim vARound20B, vARow20B, vACol20B, vAColNumber20B, vARowNumber20B As Integer
        Dim vAColNextPrize, vAColNextPrizeB, vARowNextPrize As Integer

        ' Each row of table 20 that passes the check below starts a new chain; column 2 of this
        ' table is not read here.
        For i = 0 To vNumPozicProtivnik20 - 1
            vARound20 = vPozicProtivnik20(i, 0)
            vARow20 = vPozicProtivnik20(i, 1)

            vACol20 = vPozicProtivnik20(i, 3)
            vAColNumber20 = vPozicProtivnik20(i, 4)
            vARowNumber20 = vPozicProtivnik20(i, 5)

            ' VB's And does not short-circuit, so fAdvantage_prize_4Z is called even when
            ' fPosRoundPos returns False; the row goes on only when the first returns True and the
            ' second False.
            If f2.fPosRoundPos(vARound20, vARow20) And Not f2.fAdvantage_prize_4Z(vARow20) Then

                ' Looks for rows of table 24 whose column 0 equals this table-20 row's column 0;
                ' several matching rows are each tried in turn.
                For j = 0 To vNumPozicProtivnik24 - 1
                    vARoundVideoNijaNoProverka = vPozicProtivnik24(j, 0)
                    If vARoundVideoNijaNoProverka = vARound20 Then
                        vARow24 = vPozicProtivnik24(j, 1)

                        vACol24 = vPozicProtivnik24(j, 4)
                        vAColNumber24 = vPozicProtivnik24(j, 5)

                        vACol24A = vPozicProtivnik24(j, 2)
                        vAColNumber24A = vPozicProtivnik24(j, 3)

                        vARound24A = vPozicProtivnik24(j, 0)

                        ' Columns 4 and 5 of the table-24 row must both fail fAdvantage_prize_4Z,
                        ' or the row is dropped before table 27 is scanned.
                        If Not f2.fAdvantage_prize_4Z(vACol24) And Not f2.fAdvantage_prize_4Z(vAColNumber24) Then
                            For k = 0 To vNumPozicProtivnik27 - 1
                                vARoundVideoNijaNoProverka = vPozicProtivnik27(k, 0)
                                ' Table 27 links on its column 0 to column 1 of the table-24 row,
                                ' not to the round value that linked 20 to 24.
                                If vARoundVideoNijaNoProverka = vARow24 Then

                                    ' Because of the match just above, vARow27 always equals
                                    ' vARow24, and this is the value written to vPozicIgrok on
                                    ' success.
                                    vARow27 = vPozicProtivnik27(k, 0)
                                    vACol27 = vPozicProtivnik27(k, 1)

                                    vACol27A = vPozicProtivnik27(k, 2)
                                    vAColNumber27A = vPozicProtivnik27(k, 3)
                                    vARowNumber27A = vPozicProtivnik27(k, 4)
                                    ' The empty Then branch means the chain continues only when
                                    ' the pair in columns 3 and 4 of table 27 differs from the
                                    ' pair in columns 2 and 3 of table 24 in both orders. For
                                    ' example, 24 giving (5, 9) and 27 giving (9, 5) or (5, 9) is
                                    ' skipped, while (5, 7) goes on.
                                    If (vAColNumber27A = vACol24A And vARowNumber27A = vAColNumber24A) Or (vAColNumber27A = vAColNumber24A And vARowNumber27A = vACol24A) Then
                                    Else

                                        If True Then
                                            For kk = 0 To vNumPozicProtivnik15 - 1
                                                vARoundVideoNijaNoProverka = vPozicProtivnik15(kk, 0)
                                                ' A table-15 row matches when its column 0 equals
                                                ' either column 1 or column 2 of the table-27 row;
                                                ' the other of those two columns is then looked up
                                                ' again in table 15 below.
                                                If vARoundVideoNijaNoProverka = vACol27 Or vARoundVideoNijaNoProverka = vACol27A Then

                                                    vARound15 = vPozicProtivnik15(kk, 0)
                                                    vARow15 = vPozicProtivnik15(kk, 1)
                                                    vACol15 = vPozicProtivnik15(kk, 2)
                                                    vAColNumber15 = vPozicProtivnik15(kk, 6)
                                                    vARowNumber15 = vPozicProtivnik15(kk, 7)
                                                    vARow15A = vPozicProtivnik15(kk, 3)
                                                    ' Column 3 of the table-15 row must differ from all
                                                    ' four values already used in the 24 and 27 pair
                                                    ' checks. Columns 6 and 7 must both fail
                                                    ' fAdvantage_prize_4Z.
                                                    If vARow15A <> vACol24A And vARow15A <> vAColNumber24A And vARow15A <> vAColNumber27A And vARow15A <> vARowNumber27A _
                                                    And Not f2.fAdvantage_prize_4Z(vAColNumber15) And Not f2.fAdvantage_prize_4Z(vARowNumber15) Then

                                                        ' vADel works as a taken-branch flag: it is cleared,
                                                        ' then only the first of the following tests to
                                                        ' match assigns, so later tests cannot overwrite the
                                                        ' choice.
                                                        vADel = 0

                                                        If vADel = 0 Then
                                                            ' When columns 1 and 2 of the table-27 row are
                                                            ' equal, this first test wins and vAColNextPrize
                                                            ' gets that same value.
                                                            If vARoundVideoNijaNoProverka = vACol27 Then
                                                                vAColNextPrize = vACol27A
                                                                vADel = 1
                                                            End If
                                                        End If

                                                        If vADel = 0 Then
                                                            If vARoundVideoNijaNoProverka = vACol27A Then
                                                                vAColNextPrize = vACol27
                                                                vADel = 1
                                                            End If
                                                        End If

                                                        ' This test always holds after the two tests above,
                                                        ' because the row was only accepted when column 0
                                                        ' matched one of those two values.
                                                        If vADel = 1 Then
                                                            If True Then
                                                                ' A second scan of table 15 finds the partner row
                                                                ' whose column 0 is the other table-27 value chosen
                                                                ' above. It may be the same row as kk when both
                                                                ' table-27 values are equal.
                                                                For kkk = 0 To vNumPozicProtivnik15 - 1
                                                                    vARoundVideoNijaNoProverka = vPozicProtivnik15(kkk, 0)

                                                                    If vARoundVideoNijaNoProverka = vAColNextPrize Then
                                                                        vARound15B = vPozicProtivnik15(kkk, 0)
                                                                        vARow15B = vPozicProtivnik15(kkk, 1)
                                                                        vACol15B = vPozicProtivnik15(kkk, 2)
                                                                        vAColNumber15B = vPozicProtivnik15(kkk, 6)
                                                                        vARowNumber15B = vPozicProtivnik15(kkk, 7)
                                                                        vARow15AB = vPozicProtivnik15(kkk, 3)
                                                                        ' The partner's column 3 must also differ from
                                                                        ' vARow15A, the first table-15 row's column 3, so
                                                                        ' the two rows bring five distinct values in all.
                                                                        ' Its columns 6 and 7 must fail fAdvantage_prize_4Z.
                                                                        If vARow15AB <> vACol24A And vARow15AB <> vAColNumber24A And vARow15AB <> vAColNumber27A _
                                                                        And vARow15AB <> vARowNumber27A And vARow15AB <> vARow15A _
                                                                        And Not f2.fAdvantage_prize_4Z(vAColNumber15B) And Not f2.fAdvantage_prize_4Z(vARowNumber15B) Then


                                                                            ' Table 20 is scanned again from the start, looking
                                                                            ' for a row whose column 0 equals column 1 or column
                                                                            ' 2 of the first table-15 row (kk), not the partner
                                                                            ' row.
                                                                            For r = 0 To vNumPozicProtivnik20 - 1
                                                                                vARoundVideoNijaNoProverka = vPozicProtivnik20(r, 0)
                                                                                If vARoundVideoNijaNoProverka = vARow15 Or vARoundVideoNijaNoProverka = vACol15 Then
                                                                                    vARound20B = vPozicProtivnik20(r, 0)
                                                                                    vARow20B = vPozicProtivnik20(r, 1)

                                                                                    vACol20B = vPozicProtivnik20(r, 3)
                                                                                    vAColNumber20B = vPozicProtivnik20(r, 4)
                                                                                    vARowNumber20B = vPozicProtivnik20(r, 5)

                                                                                    ' The same two-call check as the outer table-20 loop
                                                                                    ' is applied to this second table-20 row.
                                                                                    If f2.fPosRoundPos(vARound20B, vARow20B) And Not f2.fAdvantage_prize_4Z(vARow20B) Then
                                                                                        ' Reusing vADel here does not disturb the outer
                                                                                        ' level, because the outer test on vADel has already
                                                                                        ' been made before this loop began.
                                                                                        vADel = 0

                                                                                        If vADel = 0 Then
                                                                                            ' Whichever of vARow15 or vACol15 matched, the other
                                                                                            ' becomes vAColNextPrizeB; for columns (8, 12) and a
                                                                                            ' table-20 column 0 of 12, vAColNextPrizeB is 8.
                                                                                            If vARoundVideoNijaNoProverka = vARow15 Then
                                                                                                vAColNextPrizeB = vACol15

                                                                                                vADel = 1
                                                                                            End If
                                                                                        End If

                                                                                        If vADel = 0 Then
                                                                                            If vARoundVideoNijaNoProverka = vACol15 Then
                                                                                                vAColNextPrizeB = vARow15

                                                                                                vADel = 1
                                                                                            End If
                                                                                        End If

                                                                                        If vADel = 1 Then
                                                                                            If Not f2.fAdvantage_prize_4Z(vAColNextPrizeB) Then
                                                                                                ' The partner table-15 row (kkk) must hold this
                                                                                                ' second table-20 row's column 0 in its column 1 or
                                                                                                ' 2; the other column becomes vARowNextPrize.
                                                                                                vADel = 0
                                                                                                If vADel = 0 Then
                                                                                                    If vARow15B = vARound20B Then
                                                                                                        vARowNextPrize = vACol15B
                                                                                                        vADel = 1
                                                                                                    End If
                                                                                                End If
                                                                                                If vADel = 0 Then
                                                                                                    If vACol15B = vARound20B Then
                                                                                                        vARowNextPrize = vARow15B
                                                                                                        vADel = 1
                                                                                                    End If
                                                                                                End If
                                                                                                ' If neither column of the partner row equals
                                                                                                ' vARound20B, vADel stays 0 and this table-20 row
                                                                                                ' yields nothing, so the r loop moves on.
                                                                                                If vADel = 1 Then
                                                                                                    If Not f2.fAdvantage_prize_4Z(vARowNextPrize) Then
                                                                                                        ' The last gate: vARowNextPrize must fail
                                                                                                        ' fAdvantage_prize_4Z, and fCourseIsResolved_2 must
                                                                                                        ' accept vARow27 with argument 2.
                                                                                                        If f2.fCourseIsResolved_2(vARow27, 2) Then

                                                                                                            vPozicIgrok = vARow27

                                                                                                            ' vFlag3 = 1 tells the caller that vPozicIgrok has
                                                                                                            ' been set. Exit Sub ends every nested loop at once,
                                                                                                            ' so only the first passing chain in scan order is
                                                                                                            ' used.
                                                                                                            vFlag3 = 1
                                                                                                            Exit Sub

                                                                                                        End If
                                                                                                    End If
                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                    End If


                                                                                End If

                                                                            Next r

                                                                        End If
                                                                    End If

                                                                Next kkk

                                                            End If
                                                        End If

                                                    End If
                                                End If

                                            Next kk

                                        End If

                                    End If

                                End If

                            Next k

                        End If

                    End If

                Next j

            End If

        Next i

    End Sub
    ''' <summary>
    ''' Chains the tables 20 to 30 to 13 to 20 to 24, and on success stores the starting table-20
    ''' row's column 0 in vPozicIgrok. The later links only have to exist and pass their checks.
    ''' </summary>
    Private Sub fProtection_14Z_14_11B_Plus_11B_24Z_Plus_11B_13()
        Dim vADel As Integer
        Dim vARound20, vARow20, vACol20, vAColNumber20, vARowNumber20 As Integer
        Dim vARoundVideoNijaNoProverka As Integer
        Dim vARow13VideoNijaNoProverka, vACol13VideoNijaNoProverka, vARowNumber13VideoNijaNoProverka As Integer
        Dim vARound13, vARow13, vACol13, vARowNumber13, vAColNumber13, vBAColNumber13 As Integer
        Dim vARound13A, vARow20Next, vARound13ANext As Integer
        Dim vARound20B, vARow20B, vACol20B, vAColNumber20B, vARowNumber20B As Integer
        Dim vARound13B, vACol13B, vARound13BNext As Integer
        Dim vARow24, vACol24, vAColNumber24, vARow24A, vAColNumber24A, vARound24A As Integer

        For i = 0 To vNumPozicProtivnik20 - 1
            vARound20 = vPozicProtivnik20(i, 0)
            vARow20 = vPozicProtivnik20(i, 1)

            vACol20 = vPozicProtivnik20(i, 3)
            vAColNumber20 = vPozicProtivnik20(i, 4)
            vARowNumber20 = vPozicProtivnik20(i, 5)

            ' The entry check matches the first Sub: fPosRoundPos must return True and
            ' fAdvantage_prize_4Z on column 1 must return False, with both calls always made.
            If f2.fPosRoundPos(vARound20, vARow20) And Not f2.fAdvantage_prize_4Z(vARow20) Then

                ' Table 30 acts only as a gate: nothing from row j is read. The whole k search
                ' therefore runs once for each table-30 row whose column 0 equals vARound20.
                For j = 0 To vNumPozicProtivnik30 - 1
                    vARoundVideoNijaNoProverka = vPozicProtivnik30(j, 0)

                    If vARoundVideoNijaNoProverka = vARound20 Then

                        For k = 0 To vNumPozicProtivnik13 - 1
                            vARoundVideoNijaNoProverka = vPozicProtivnik13(k, 0)
                            vARow13VideoNijaNoProverka = vPozicProtivnik13(k, 3)
                            vACol13VideoNijaNoProverka = vPozicProtivnik13(k, 4)
                            vARowNumber13VideoNijaNoProverka = vPozicProtivnik13(k, 5)

                            ' Select Case on a list matches when vARound20 equals any of columns
                            ' 0, 3, 4 or 5 of the table-13 row. The branch below then decides
                            ' which one matched.
                            Select Case vARound20
                                Case vARoundVideoNijaNoProverka, vARow13VideoNijaNoProverka, vACol13VideoNijaNoProverka, vARowNumber13VideoNijaNoProverka
                                    vARound13 = vPozicProtivnik13(k, 0)
                                    vARow13 = vPozicProtivnik13(k, 3)
                                    vACol13 = vPozicProtivnik13(k, 4)

                                    vARowNumber13 = vPozicProtivnik13(k, 5)
                                    vAColNumber13 = vPozicProtivnik13(k, 8)
                                    vBAColNumber13 = vPozicProtivnik13(k, 9)

                                    ' Columns 8 and 9 of the table-13 row must both fail
                                    ' fAdvantage_prize_4Z before its other values are used.
                                    If Not f2.fAdvantage_prize_4Z(vAColNumber13) And Not f2.fAdvantage_prize_4Z(vBAColNumber13) Then


                                        vADel = 0

                                        ' Only the first match in the order of columns 0, 3, 4, 5
                                        ' is taken, and the three remaining columns fill
                                        ' vARound13A, vARow20Next and vARound13ANext. For columns
                                        ' (7, 3, 11, 4) with vARound20 = 11, the third test sets
                                        ' them to 7, 3 and 4.
                                        If vADel = 0 Then
                                            If vARound20 = vARoundVideoNijaNoProverka Then
                                                vARound13A = vARow13VideoNijaNoProverka
                                                vARow20Next = vACol13VideoNijaNoProverka
                                                vARound13ANext = vARowNumber13VideoNijaNoProverka
                                                vADel = 1
                                            End If
                                        End If

                                        If vADel = 0 Then
                                            If vARound20 = vARow13VideoNijaNoProverka Then
                                                vARound13A = vARoundVideoNijaNoProverka
                                                vARow20Next = vACol13VideoNijaNoProverka
                                                vARound13ANext = vARowNumber13VideoNijaNoProverka
                                                vADel = 1
                                            End If
                                        End If

                                        If vADel = 0 Then
                                            If vARound20 = vACol13VideoNijaNoProverka Then
                                                vARound13A = vARoundVideoNijaNoProverka
                                                vARow20Next = vARow13VideoNijaNoProverka
                                                vARound13ANext = vARowNumber13VideoNijaNoProverka
                                                vADel = 1
                                            End If
                                        End If

                                        If vADel = 0 Then
                                            If vARound20 = vARowNumber13VideoNijaNoProverka Then
                                                vARound13A = vARoundVideoNijaNoProverka
                                                vARow20Next = vARow13VideoNijaNoProverka
                                                vARound13ANext = vACol13VideoNijaNoProverka
                                                vADel = 1
                                            End If
                                        End If


                                        ' vADel is always 1 here, since the Case only admits rows
                                        ' where one of the four tests matches.
                                        If vADel = 1 Then
                                            If True Then
                                                ' Table 20 is scanned again for rows whose column 0
                                                ' is any of the three leftover values. Each such row
                                                ' that passes the usual check links the chain
                                                ' onward.
                                                For kk = 0 To vNumPozicProtivnik20 - 1
                                                    vARoundVideoNijaNoProverka = vPozicProtivnik20(kk, 0)

                                                    If vARoundVideoNijaNoProverka = vARound13A Or vARoundVideoNijaNoProverka = vARow20Next Or vARoundVideoNijaNoProverka = vARound13ANext Then
                                                        vARound20B = vPozicProtivnik20(kk, 0)
                                                        vARow20B = vPozicProtivnik20(kk, 1)

                                                        vACol20B = vPozicProtivnik20(kk, 3)
                                                        vAColNumber20B = vPozicProtivnik20(kk, 4)
                                                        vARowNumber20B = vPozicProtivnik20(kk, 5)

                                                        If f2.fPosRoundPos(vARound20B, vARow20B) And Not f2.fAdvantage_prize_4Z(vARow20B) Then

                                                            vADel = 0

                                                            ' The matched value is dropped and the other two
                                                            ' become vARound13B and vACol13B. In the example, a
                                                            ' table-20 row with column 0 = 3 gives 7 and 4.
                                                            If vADel = 0 Then
                                                                If vARoundVideoNijaNoProverka = vARound13A Then
                                                                    vARound13B = vARow20Next
                                                                    vACol13B = vARound13ANext
                                                                    vADel = 1
                                                                End If
                                                            End If

                                                            If vADel = 0 Then
                                                                If vARoundVideoNijaNoProverka = vARow20Next Then
                                                                    vARound13B = vARound13A
                                                                    vACol13B = vARound13ANext
                                                                    vADel = 1
                                                                End If
                                                            End If

                                                            If vADel = 0 Then
                                                                If vARoundVideoNijaNoProverka = vARound13ANext Then
                                                                    vARound13B = vARound13A
                                                                    vACol13B = vARow20Next
                                                                    vADel = 1
                                                                End If
                                                            End If

                                                            If vADel = 1 Then
                                                                If True Then
                                                                    ' Table 24 rows match when column 0 equals either of
                                                                    ' the two values left over. If both are equal, the
                                                                    ' first test below wins.
                                                                    For kkk = 0 To vNumPozicProtivnik24 - 1
                                                                        vARoundVideoNijaNoProverka = vPozicProtivnik24(kkk, 0)

                                                                        If vARoundVideoNijaNoProverka = vARound13B Or vARoundVideoNijaNoProverka = vACol13B Then
                                                                            vARow24 = vPozicProtivnik24(kkk, 1)

                                                                            vACol24 = vPozicProtivnik24(kkk, 4)
                                                                            vAColNumber24 = vPozicProtivnik24(kkk, 5)

                                                                            vARow24A = vPozicProtivnik24(kkk, 2)
                                                                            vAColNumber24A = vPozicProtivnik24(kkk, 3)

                                                                            vARound24A = vPozicProtivnik24(kkk, 0)

                                                                            ' Unlike the first Sub, column 1 of the table-24 row
                                                                            ' is checked here as well as columns 4 and 5, and
                                                                            ' all three must fail fAdvantage_prize_4Z.
                                                                            If Not f2.fAdvantage_prize_4Z(vARow24) And Not f2.fAdvantage_prize_4Z(vACol24) And Not f2.fAdvantage_prize_4Z(vAColNumber24) Then

                                                                                vADel = 0

                                                                                If vADel = 0 Then
                                                                                    ' The value not matched by this table-24 row becomes
                                                                                    ' vARound13BNext. In the example, a row with column
                                                                                    ' 0 = 4 leaves 7.
                                                                                    If vARoundVideoNijaNoProverka = vARound13B Then
                                                                                        vARound13BNext = vACol13B
                                                                                        vADel = 1
                                                                                    End If
                                                                                End If

                                                                                If vADel = 0 Then
                                                                                    If vARoundVideoNijaNoProverka = vACol13B Then
                                                                                        vARound13BNext = vARound13B
                                                                                        vADel = 1
                                                                                    End If
                                                                                End If

                                                                                If vADel = 1 Then
                                                                                    ' That last leftover must fail fAdvantage_prize_4Z.
                                                                                    ' fCourseIsResolved_2 is then asked about vARound20,
                                                                                    ' the value the whole chain started from.
                                                                                    If Not f2.fAdvantage_prize_4Z(vARound13BNext) Then
                                                                                        If f2.fCourseIsResolved_2(vARound20, 2) Then
                                                                                            vPozicIgrok = vARound20
                                                                                            ' As in the first Sub, vFlag3 = 1 marks vPozicIgrok
                                                                                            ' as set, and Exit Sub stops at the first chain that
                                                                                            ' passes.
                                                                                            vFlag3 = 1
                                                                                            Exit Sub
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    Next kkk
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next kk
                                            End If
                                        End If
                                    End If
                            End Select


                        Next k
                    End If
                Next j

            End If
        Next i
    End Sub


End Class
