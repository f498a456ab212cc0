' Searches precomputed position tables for one multi-step pattern and, when it is found, stores
' its starting position in myGlobalData.vPozicIgrok and sets vFlag3 to 1. Argument n picks the
' tables and the test: 2 uses the vPozicIgrok* tables with fNotToLoseAdvantage and
' fAdvantage_loss, 1 uses the vPozicProtivnik* tables with fAdvantage_prize_4Z, and any other
' value does nothing. Both branches run the same chain of nested scans: a table-24 row selects
' table-15 rows, and each surviving row must be confirmed by a table-20 row, then a table-13 row,
' then a second table-15 row. Values pass between scans through locals and through the shared
' fields myGlobalData.vPos1_1, vPos3_1 and vCountS, which are overwritten even when nothing is
' found. The first complete match ends the method, so row order in the tables decides which
' position wins.
Option Strict Off
Option Explicit On

Partial Public Class myPriv1

	''' <summary>
	''' The tables and their vNum* counts must be filled before the call; every loop runs from 0 to
	''' count - 1, so a count of 0 skips that scan and the method ends without a result.
	''' </summary>
	Private Sub fCombo10(ByVal n As Integer)

        ' vBrit10 to vBrit13 hold columns 0, 1, 4 and 5 of the current table-24 row; vBrit14 and
        ' vBrit15 are 0/1 flags set when the table-13 link and the table-20 row are found.
        Dim vBrit10 As Integer
        Dim vBrit11 As Integer
        Dim vBrit12 As Integer
        Dim vBrit13 As Integer
        Dim vBrit14 As Integer

        ' vPos2_1 and vPos2_2 are columns 2 and 3 of the table-24 row; vPos3_2 is column 3 of the
        ' first table-15 row; vPos4_1 and vPos4_2 are columns 0 and 1 of the confirming table-20
        ' row; vPos4_3 and vPos5_2 to vPos5_6 are columns 0, 3, 4, 5, 8 and 9 of the table-13 row.
        Dim vPos2_1 As Integer
        Dim vPos2_2 As Integer
        Dim vPos3_2 As Integer
        Dim vPos4_1 As Integer
        Dim vPos4_2 As Integer
        Dim vPos4_3 As Integer
        Dim vPos5_1 As Integer
        Dim vPos5_2 As Integer
        Dim vPos5_3 As Integer
        Dim vPos5_4 As Integer
        Dim vPos5_5 As Integer
        Dim vPos5_6 As Integer

        ' vPos1_2, vPos1_3, vPos1_6, vPos1_7 and vPos1_8 are columns 1, 2, 6, 7 and 8 of the first
        ' table-15 row; vPos1_4 and vPos1_5 copy the second table-15 row's columns 1 and 2 for the
        ' overlap count at the end.
        Dim vPos1_2 As Integer
        Dim vPos1_3 As Integer
        Dim vPos1_4 As Integer
        Dim vPos1_5 As Integer
        Dim vPos1_6 As Integer
        Dim vPos1_7 As Integer
        Dim vPos1_8 As Integer

        ' Set by the table-20 scan to whichever of vPos2_1 and vPos2_2 matched a cell (…_2) and
        ' its partner (…_3). They change only when a cell equals one of that pair, and otherwise
        ' keep their earlier value.
        Dim vPos2_2vPos1_2 As Integer
        Dim vPos2_2vPos1_3 As Integer

        ' vPos5_1vPoz5_3 is the table-13 cell among columns 3 to 5 that equals vPos4_1 or vPos4_2;
        ' vPos5_1vPoz5_4 and vPos5_1vPoz5_5 are the other two cells of those columns, used as keys
        ' for the second table-15 scan.
        Dim vPos5_1vPoz5_3 As Integer
        Dim vPos5_1vPoz5_4 As Integer
        Dim vPos5_1vPoz5_5 As Integer

        ' Columns 0, 1, 2, 3, 6, 7 and 8 of the second table-15 row; each suffix is the column
        ' index plus one.
        Dim vPos5_2_1 As Integer
        Dim vPos5_2_2 As Integer
        Dim vPos5_2_3 As Integer
        Dim vPos5_2_4 As Integer
        Dim vPos5_2_7 As Integer
        Dim vPos5_2_8 As Integer
        Dim vPos5_2_9 As Integer


        '-------------------------------------------------------------
        '-------------------------------------------------------------

        If n = 2 Then
            '----------------------------------------------
            For p0 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                ' All four of these columns must pass the advantage test below, and columns 0 and
                ' 1 also serve as the keys that pick table-15 rows.
                vBrit10 = myGlobalData.vPozicIgrok24(p0, 0)
                vBrit11 = myGlobalData.vPozicIgrok24(p0, 1)
                vBrit12 = myGlobalData.vPozicIgrok24(p0, 4)
                vBrit13 = myGlobalData.vPozicIgrok24(p0, 5)
                ' This pair is sought in table 20; whichever member is found there decides the
                ' partner that the second table-15 row's column 3 must equal.
                vPos2_1 = myGlobalData.vPozicIgrok24(p0, 2)
                vPos2_2 = myGlobalData.vPozicIgrok24(p0, 3)
                ' All four calls must return True. VB's And does not short-circuit, so every call
                ' runs even after one returns False.
                If (myGlobalData.f2.fNotToLoseAdvantage(vBrit10, vPos2_1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(vBrit11, vPos2_1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(vBrit12, vPos2_1, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(vBrit13, vPos2_1, -1, 0)) Then
                    '-------------------------------------------

                    For p1 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                        ' vPos1_1 is a shared field that every scan below uses as scratch, so this
                        ' value lasts only until the table-20 scan; vPos3_1 keeps the copy.
                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(p1, 0)
                        ' Only table-15 rows keyed by column 0 or 1 of the table-24 row are tried,
                        ' in table order; either key starts the rest of the chain.
                        If myGlobalData.vPos1_1 = vBrit10 Or myGlobalData.vPos1_1 = vBrit11 Then
                            ' Columns 1, 2, 6 and 7 are tested next, column 3 is sought in table
                            ' 20, and column 8 feeds the side check at the end.
                            vPos1_2 = myGlobalData.vPozicIgrok15(p1, 1)
                            vPos1_3 = myGlobalData.vPozicIgrok15(p1, 2)
                            vPos1_6 = myGlobalData.vPozicIgrok15(p1, 6)
                            vPos1_7 = myGlobalData.vPozicIgrok15(p1, 7)
                            vPos3_2 = myGlobalData.vPozicIgrok15(p1, 3)
                            vPos1_8 = myGlobalData.vPozicIgrok15(p1, 8)
                            ' Each of the four columns must make fAdvantage_loss return False.
                            If (Not (myGlobalData.f2.fAdvantage_loss(vPos1_2)) And Not (myGlobalData.f2.fAdvantage_loss(vPos1_3)) And Not (myGlobalData.f2.fAdvantage_loss(vPos1_6)) And Not (myGlobalData.f2.fAdvantage_loss(vPos1_7))) Then
                                '----------------------------
                                myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                '-------------------------------
                                Dim vBrit15 As Integer = 0
                                ' Takes the first table-20 row where exactly two of columns 3 to 5
                                ' hit vPos3_2, vPos2_1 or vPos2_2. Example: with vPos3_2 = 12,
                                ' vPos2_1 = 30, vPos2_2 = 41 and columns (12, 7, 41), the count is
                                ' 2, the row is taken, vPos2_2vPos1_2 = 41 and vPos2_2vPos1_3 =
                                ' 30. Columns (12, 30, 41) count 3 and are skipped.
                                For p2 As Integer = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                    ' The reset per row keeps counts from rejected rows out of the
                                    ' next row's total.
                                    myGlobalData.vCountS = 0 ' таможенный контроль (количество двоек, совпадающих с позицией с вскрывшейся картой гипотетически одного из игроков в данном банке сдачи)
                                    For k0 As Integer = 3 To 5
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok20(p2, k0) 'это не обязательно позиция противника в данном банке сдачи, которая еще не открыта именно сейчас в данном банке сдачи, но среди позиций в банках сдачи противника в данном банке сдачи
                                        ' The three tests are independent, so a cell equal to two
                                        ' of the targets (for instance vPos3_2 = vPos2_1) adds 2
                                        ' on its own.
                                        If myGlobalData.vPos1_1 = vPos3_2 Then
                                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                                        End If
                                        ' If both vPos2_1 and vPos2_2 appear in the row, the
                                        ' assignment for the later column wins, so the recorded
                                        ' partner follows column order.
                                        If myGlobalData.vPos1_1 = vPos2_1 Then
                                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                                            vPos2_2vPos1_2 = vPos2_1
                                            vPos2_2vPos1_3 = vPos2_2
                                        End If
                                        If myGlobalData.vPos1_1 = vPos2_2 Then
                                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                                            vPos2_2vPos1_2 = vPos2_2
                                            vPos2_2vPos1_3 = vPos2_1
                                        End If
                                    Next
                                    ' Exit For keeps only the first qualifying row; vBrit15
                                    ' records that one was found, because nothing below runs
                                    ' without it.
                                    If myGlobalData.vCountS = 2 Then
                                        vBrit15 = 1
                                        ' Columns 0 and 1 of this row are the two values a
                                        ' table-13 cell must equal to link the chain.
                                        vPos4_1 = myGlobalData.vPozicIgrok20(p2, 0)
                                        vPos4_2 = myGlobalData.vPozicIgrok20(p2, 1)
                                        Exit For
                                    End If
                                Next
                                '-----------------------------
                                If vBrit15 = 1 Then
                                    ' Every table-13 row whose column 0 equals the saved candidate
                                    ' vPos3_1 is tried until one completes the chain.
                                    For p3 As Integer = 0 To myGlobalData.vNumPozicIgrok13 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok13(p3, 0)
                                        If myGlobalData.vPos1_1 = myGlobalData.vPos3_1 Then
                                            vPos4_3 = myGlobalData.vPozicIgrok13(p3, 0)
                                            vPos5_2 = myGlobalData.vPozicIgrok13(p3, 3)
                                            vPos5_3 = myGlobalData.vPozicIgrok13(p3, 4)
                                            vPos5_4 = myGlobalData.vPozicIgrok13(p3, 5)
                                            vPos5_5 = myGlobalData.vPozicIgrok13(p3, 8)
                                            vPos5_6 = myGlobalData.vPozicIgrok13(p3, 9)
                                            ' Columns 0, 3, 4, 5, 8 and 9 must each make
                                            ' fAdvantage_loss return False.
                                            If (Not (myGlobalData.f2.fAdvantage_loss(vPos4_3)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_2)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_3)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_4)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_5)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_6))) Then
                                                ' vPos5_1 equals vPos3_1 here, since vPos1_1 was
                                                ' just found equal to it.
                                                vPos5_1 = myGlobalData.vPos1_1
                                                '-------------
                                                vBrit14 = 0
                                                ' vBrit14 was just set to 0, so this block always
                                                ' runs; the three blocks check columns 3, 4 and 5 in
                                                ' turn, and a later one runs only if no earlier one
                                                ' linked.
                                                If vBrit14 = 0 Then
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok13(p3, 3)
                                                    ' A cell equal to the row's own column 0 is never
                                                    ' taken as the link, even when it equals vPos4_1 or
                                                    ' vPos4_2.
                                                    If myGlobalData.vPos1_1 <> vPos5_1 Then
                                                        If myGlobalData.vPos1_1 = vPos4_1 Or myGlobalData.vPos1_1 = vPos4_2 Then
                                                            vBrit14 = 1
                                                            ' The remaining two cells of columns 3 to 5 become
                                                            ' the keys: here columns 4 and 5.
                                                            vPos5_1vPoz5_3 = myGlobalData.vPos1_1
                                                            vPos5_1vPoz5_4 = vPos5_3
                                                            vPos5_1vPoz5_5 = vPos5_4
                                                        End If
                                                    End If
                                                End If
                                                If vBrit14 = 0 Then
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok13(p3, 4)
                                                    If myGlobalData.vPos1_1 <> vPos5_1 Then
                                                        If myGlobalData.vPos1_1 = vPos4_1 Or myGlobalData.vPos1_1 = vPos4_2 Then
                                                            vBrit14 = 1
                                                            ' Example: columns 3 to 5 = (18, 22, 25), vPos4_2 =
                                                            ' 22 and column 3 unmatched gives vPoz5_3 = 22,
                                                            ' vPoz5_4 = 18, vPoz5_5 = 25.
                                                            vPos5_1vPoz5_3 = myGlobalData.vPos1_1
                                                            vPos5_1vPoz5_4 = vPos5_2
                                                            vPos5_1vPoz5_5 = vPos5_4
                                                        End If
                                                    End If
                                                End If
                                                If vBrit14 = 0 Then
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok13(p3, 5)
                                                    If myGlobalData.vPos1_1 <> vPos5_1 Then
                                                        If myGlobalData.vPos1_1 = vPos4_1 Or myGlobalData.vPos1_1 = vPos4_2 Then
                                                            vBrit14 = 1
                                                            ' Column 5 linked, so columns 3 and 4 become the
                                                            ' keys.
                                                            vPos5_1vPoz5_3 = myGlobalData.vPos1_1
                                                            vPos5_1vPoz5_4 = vPos5_2
                                                            vPos5_1vPoz5_5 = vPos5_3
                                                        End If
                                                    End If
                                                End If
                                                '-------------
                                                If vBrit14 = 1 Then
                                                    ' Second table-15 scan: rows keyed by either
                                                    ' remaining cell of the table-13 row.
                                                    For p4 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(p4, 0)
                                                        If myGlobalData.vPos1_1 = vPos5_1vPoz5_4 Or myGlobalData.vPos1_1 = vPos5_1vPoz5_5 Then
                                                            vPos5_2_1 = myGlobalData.vPozicIgrok15(p4, 0)
                                                            vPos5_2_2 = myGlobalData.vPozicIgrok15(p4, 1)
                                                            vPos5_2_3 = myGlobalData.vPozicIgrok15(p4, 2)
                                                            vPos5_2_7 = myGlobalData.vPozicIgrok15(p4, 6)
                                                            vPos5_2_8 = myGlobalData.vPozicIgrok15(p4, 7)
                                                            vPos5_2_4 = myGlobalData.vPozicIgrok15(p4, 3)
                                                            vPos5_2_9 = myGlobalData.vPozicIgrok15(p4, 8)
                                                            ' VB's And binds tighter than Or, so the side test
                                                            ' reads Igrok = "0" Or (Igrok = "+" And (vPos1_8 = 1
                                                            ' Or vPos5_2_9 = 1)). With "0" the column-8 flags
                                                            ' are ignored, with "+" at least one of the two rows
                                                            ' needs 1 in column 8, and any other value fails.
                                                            ' Five columns must also fail fAdvantage_loss, and
                                                            ' column 3 must equal the partner from the table-20
                                                            ' scan.
                                                            If (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And (vPos1_8 = 1 Or vPos5_2_9 = 1)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_2_1)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_2_2)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_2_3)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_2_7)) And Not (myGlobalData.f2.fAdvantage_loss(vPos5_2_8)) And vPos2_2vPos1_3 = vPos5_2_4 Then
                                                                ' vCountS is reused here as the overlap counter, so
                                                                ' it is reset first.
                                                                myGlobalData.vCountS = 0
                                                                vPos1_4 = vPos5_2_2
                                                                ' Counts how many of this row's columns 1 and 2
                                                                ' occur among the first table-15 row's columns 1 and
                                                                ' 2. Example: first row (7, 9) and this row (9, 4)
                                                                ' give 1 and succeed; (9, 7) gives 2 and (3, 4)
                                                                ' gives 0, both rejected.
                                                                If vPos1_4 = vPos1_2 Or vPos1_4 = vPos1_3 Then
                                                                    myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                End If
                                                                vPos1_5 = vPos5_2_3
                                                                If vPos1_5 = vPos1_2 Or vPos1_5 = vPos1_3 Then
                                                                    myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                End If
                                                                ' Exactly one shared value is required; otherwise
                                                                ' the next table-15 row is tried, then the next
                                                                ' table-13 row, and so on outward.
                                                                If myGlobalData.vCountS = 1 Then
                                                                    ' The stored result is the table-15 key saved before
                                                                    ' the table-20 scan, not a value from the last row
                                                                    ' read.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos3_1 '  новое нахождение лучшей позиции
                                                                    vFlag3 = 1
                                                                    ' Return leaves all nested loops at once; within
                                                                    ' this method vFlag3 is written only here and on the
                                                                    ' matching line of the other branch.
                                                                    Return
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                                '-------------
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        '---------------------------------
        If n = 1 Then
            '----------------------------------------------
            For p0 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                ' Same chain as the n = 2 branch, column for column, but read from the
                ' vPozicProtivnik* tables and tested with fAdvantage_prize_4Z.
                vBrit10 = myGlobalData.vPozicProtivnik24(p0, 0)
                vBrit11 = myGlobalData.vPozicProtivnik24(p0, 1)
                vBrit12 = myGlobalData.vPozicProtivnik24(p0, 4)
                vBrit13 = myGlobalData.vPozicProtivnik24(p0, 5)
                vPos2_1 = myGlobalData.vPozicProtivnik24(p0, 2)
                vPos2_2 = myGlobalData.vPozicProtivnik24(p0, 3)
                ' Here each of the four values must make fAdvantage_prize_4Z return False, whereas
                ' the other branch needs fNotToLoseAdvantage to return True.
                If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vBrit10)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vBrit11)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vBrit12)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vBrit13))) Then
                    '-------------------------------------------

                    For p1 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(p1, 0)
                        ' Same keying on columns 0 and 1 of the table-24 row as in the other
                        ' branch.
                        If myGlobalData.vPos1_1 = vBrit10 Or myGlobalData.vPos1_1 = vBrit11 Then
                            vPos1_2 = myGlobalData.vPozicProtivnik15(p1, 1)
                            vPos1_3 = myGlobalData.vPozicProtivnik15(p1, 2)
                            vPos1_6 = myGlobalData.vPozicProtivnik15(p1, 6)
                            vPos1_7 = myGlobalData.vPozicProtivnik15(p1, 7)
                            vPos3_2 = myGlobalData.vPozicProtivnik15(p1, 3)
                            vPos1_8 = myGlobalData.vPozicProtivnik15(p1, 8)
                            ' Columns 1, 2, 6 and 7 must each fail fAdvantage_prize_4Z.
                            If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos1_2)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos1_3)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos1_6)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos1_7))) Then
                                '----------------------------
                                myGlobalData.vPos3_1 = myGlobalData.vPos1_1
                                '-------------------------------
                                Dim vBrit15 As Integer = 0
                                ' Same exactly-two count over columns 3 to 5 as in the other
                                ' branch, stopping at the first qualifying row of
                                ' vPozicProtivnik20.
                                For p2 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                    myGlobalData.vCountS = 0 ' таможенный контроль (количество двоек, совпадающих с позицией с вскрывшейся картой гипотетически одного из игроков в данном банке сдачи)
                                    For k0 As Integer = 3 To 5
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(p2, k0) 'это не обязательно позиция противника в данном банке сдачи, которая еще не открыта именно сейчас в данном банке сдачи, но среди позиций в банках сдачи противника в данном банке сдачи
                                        If myGlobalData.vPos1_1 = vPos3_2 Then
                                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                                        End If
                                        If myGlobalData.vPos1_1 = vPos2_1 Then
                                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                                            vPos2_2vPos1_2 = vPos2_1
                                            vPos2_2vPos1_3 = vPos2_2
                                        End If
                                        If myGlobalData.vPos1_1 = vPos2_2 Then
                                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                                            vPos2_2vPos1_2 = vPos2_2
                                            vPos2_2vPos1_3 = vPos2_1
                                        End If
                                    Next
                                    ' vBrit15 gates the table-13 scan exactly as in the other
                                    ' branch.
                                    If myGlobalData.vCountS = 2 Then
                                        vBrit15 = 1
                                        vPos4_1 = myGlobalData.vPozicProtivnik20(p2, 0)
                                        vPos4_2 = myGlobalData.vPozicProtivnik20(p2, 1)
                                        Exit For
                                    End If
                                Next
                                '-----------------------------
                                If vBrit15 = 1 Then
                                    ' Table-13 rows keyed by the saved candidate vPos3_1, each
                                    ' tried until the chain completes.
                                    For p3 As Integer = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik13(p3, 0)
                                        If myGlobalData.vPos1_1 = myGlobalData.vPos3_1 Then
                                            vPos4_3 = myGlobalData.vPozicProtivnik13(p3, 0)
                                            vPos5_2 = myGlobalData.vPozicProtivnik13(p3, 3)
                                            vPos5_3 = myGlobalData.vPozicProtivnik13(p3, 4)
                                            vPos5_4 = myGlobalData.vPozicProtivnik13(p3, 5)
                                            vPos5_5 = myGlobalData.vPozicProtivnik13(p3, 8)
                                            vPos5_6 = myGlobalData.vPozicProtivnik13(p3, 9)
                                            ' Columns 0, 3, 4, 5, 8 and 9 must each fail
                                            ' fAdvantage_prize_4Z.
                                            If (Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos4_3)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_3)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_4)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_5)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_6))) Then
                                                vPos5_1 = myGlobalData.vPos1_1
                                                '-------------
                                                vBrit14 = 0
                                                If vBrit14 = 0 Then
                                                    ' The same three-block link search over columns 3, 4
                                                    ' and 5, in that order.
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik13(p3, 3)
                                                    If myGlobalData.vPos1_1 <> vPos5_1 Then
                                                        If myGlobalData.vPos1_1 = vPos4_1 Or myGlobalData.vPos1_1 = vPos4_2 Then
                                                            vBrit14 = 1
                                                            vPos5_1vPoz5_3 = myGlobalData.vPos1_1
                                                            vPos5_1vPoz5_4 = vPos5_3
                                                            vPos5_1vPoz5_5 = vPos5_4
                                                        End If
                                                    End If
                                                End If
                                                If vBrit14 = 0 Then
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik13(p3, 4)
                                                    If myGlobalData.vPos1_1 <> vPos5_1 Then
                                                        If myGlobalData.vPos1_1 = vPos4_1 Or myGlobalData.vPos1_1 = vPos4_2 Then
                                                            vBrit14 = 1
                                                            vPos5_1vPoz5_3 = myGlobalData.vPos1_1
                                                            vPos5_1vPoz5_4 = vPos5_2
                                                            vPos5_1vPoz5_5 = vPos5_4
                                                        End If
                                                    End If
                                                End If
                                                If vBrit14 = 0 Then
                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik13(p3, 5)
                                                    If myGlobalData.vPos1_1 <> vPos5_1 Then
                                                        If myGlobalData.vPos1_1 = vPos4_1 Or myGlobalData.vPos1_1 = vPos4_2 Then
                                                            vBrit14 = 1
                                                            vPos5_1vPoz5_3 = myGlobalData.vPos1_1
                                                            vPos5_1vPoz5_4 = vPos5_2
                                                            vPos5_1vPoz5_5 = vPos5_3
                                                        End If
                                                    End If
                                                End If
                                                '-------------
                                                If vBrit14 = 1 Then
                                                    ' Final scan on vPozicProtivnik15, keyed by the two
                                                    ' remaining table-13 cells.
                                                    For p4 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(p4, 0)
                                                        If myGlobalData.vPos1_1 = vPos5_1vPoz5_4 Or myGlobalData.vPos1_1 = vPos5_1vPoz5_5 Then
                                                            vPos5_2_1 = myGlobalData.vPozicProtivnik15(p4, 0)
                                                            vPos5_2_2 = myGlobalData.vPozicProtivnik15(p4, 1)
                                                            vPos5_2_3 = myGlobalData.vPozicProtivnik15(p4, 2)
                                                            vPos5_2_7 = myGlobalData.vPozicProtivnik15(p4, 6)
                                                            vPos5_2_8 = myGlobalData.vPozicProtivnik15(p4, 7)
                                                            vPos5_2_4 = myGlobalData.vPozicProtivnik15(p4, 3)
                                                            vPos5_2_9 = myGlobalData.vPozicProtivnik15(p4, 8)
                                                            ' The side test uses myGlobalData.Protivnik, with
                                                            ' the same And-before-Or grouping as the other
                                                            ' branch.
                                                            If (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And (vPos1_8 = 1 Or vPos5_2_9 = 1)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2_1)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2_2)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2_3)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2_7)) And Not (myGlobalData.f2.fAdvantage_prize_4Z(vPos5_2_8)) And vPos2_2vPos1_3 = vPos5_2_4 Then
                                                                myGlobalData.vCountS = 0
                                                                vPos1_4 = vPos5_2_2
                                                                If vPos1_4 = vPos1_2 Or vPos1_4 = vPos1_3 Then
                                                                    myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                End If
                                                                vPos1_5 = vPos5_2_3
                                                                If vPos1_5 = vPos1_2 Or vPos1_5 = vPos1_3 Then
                                                                    myGlobalData.vCountS = myGlobalData.vCountS + 1
                                                                End If
                                                                ' Exactly one of this row's columns 1 and 2 must
                                                                ' occur among the first table-15 row's columns 1 and
                                                                ' 2.
                                                                If myGlobalData.vCountS = 1 Then
                                                                    ' This branch also writes its result to vPozicIgrok,
                                                                    ' the same field the n = 2 branch uses.
                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos3_1 '  новое нахождение лучшей позиции
                                                                    vFlag3 = 1
                                                                    Return
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                                '-------------
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        '---------------------------------
    End Sub
End Class
