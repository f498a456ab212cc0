' Picks one move for the side to play by scanning prepared position tables in a fixed priority
' order and stopping at the first candidate that passes every check. Each routine reads shared
' tables (vPozicIgrok20/24/26/27/36 and their Protivnik counterparts), their row counts, and
' helper tests on f2. A routine reports its choice by writing it to vPozicIgrok, setting vFlag3 to
' 1 and leaving at once. When nothing qualifies, it returns without touching either field, so
' vFlag3 keeps the value it had before the call. The tables and counts must be filled before any
' routine runs.
Partial Public Class myPriv1

    '---------------------------------------------------  
    Private Sub f3Z_3_4Z_General_Symbol_4Z_3(ByVal Flag1 As Integer)

        'здесь это едва ли нужно
        'исчерпывающий перебор перед третьим ходом
        'по правилам передвижения Сверхфигур при щадящем перемещении
        'используются координаты XXX_Y символа сдвоенных позиций

        Const White_King As Integer = 2
        ' Flag1 selects the tables: 2 reads the Igrok tables and 1 reads the Protivnik tables. Any
        ' other value matches neither block, so the routine returns with no effect.
        Const Black_King As Integer = 1

        '============================================
        If Flag1 = White_King Then
            Dim i As Integer
            Dim I1, J1, K1, L1, M1, N1, N2, N3, O1, P1 As Integer
            Dim lCurrentCageX As Integer
            Dim lCage1, lCage2 As Integer
            Dim lDop1, lDop2, lDop3 As Integer
            Dim lMatch As Integer
            '
            '
            For i = 0 To vNumPozicIgrok27 - 1
                '
                I1 = vPozicIgrok27(i, 0)
                ' Columns 0 to 2 of each 27-row give three values that a candidate's column 0 must
                ' equal. Columns 3 and 4 give two values that columns 2 and 3 of the 24-row must
                ' both avoid.
                J1 = vPozicIgrok27(i, 1)
                K1 = vPozicIgrok27(i, 2)
                L1 = vPozicIgrok27(i, 3)
                M1 = vPozicIgrok27(i, 4)
                ' vPos2_1 and vPos1_1 are not declared here, so their last values stay set after
                ' the call. vPos2_1 is reset per 27-row and takes a real value only when a 24-row
                ' passes the filter below.
                vPos2_1 = -1
                For k As Integer = 0 To vNumPozicIgrok24 - 1
                    vPos1_1 = vPozicIgrok24(k, 0)
                    lCurrentCageX = vPos1_1
                    ' A 24-row is considered only if its column 0 equals I1, J1 or K1. With I1 =
                    ' 5, J1 = 8 and K1 = 12, only rows whose column 0 is 5, 8 or 12 go on.
                    If lCurrentCageX = I1 OrElse lCurrentCageX = J1 OrElse lCurrentCageX = K1 Then
                        N1 = vPozicIgrok24(k, 1)
                        N2 = vPozicIgrok24(k, 4)
                        N3 = vPozicIgrok24(k, 5)
                        O1 = vPozicIgrok24(k, 2)
                        P1 = vPozicIgrok24(k, 3)
                        ' Rejects the row if column 2 or 3 equals L1 or M1, or if fAdvantage_loss
                        ' is true for column 1, 4 or 5. The plain And operators evaluate every
                        ' operand, so all three fAdvantage_loss calls run even when a position
                        ' test has already failed.
                        If (L1 <> O1) And (L1 <> P1) And (M1 <> O1) And (M1 <> P1) And _
                            Not f2.fAdvantage_loss(N1) And Not f2.fAdvantage_loss(N2) And Not f2.fAdvantage_loss(N3) Then
                            '
                            vPos2_1 = vPos1_1
                            ' lCage1 and lCage2 hold the same values as O1 and P1. They are kept
                            ' for the inner scan of the 20-table.
                            lCage1 = vPozicIgrok24(k, 2)
                            lCage2 = vPozicIgrok24(k, 3)
                            '
                            For m As Integer = 0 To vNumPozicIgrok20 - 1
                                ' The inner scan looks for a confirming 20-row that has a
                                ' different column-0 value from the accepted candidate, but one
                                ' still among I1, J1 and K1.
                                vPos1_1 = vPozicIgrok20(m, 0)
                                If vPos1_1 <> vPos2_1 Then
                                    '
                                    lCurrentCageX = vPos1_1
                                    ' This is the same membership test as for the 24-row, applied
                                    ' to the confirming row's column 0.
                                    If lCurrentCageX = I1 OrElse lCurrentCageX = J1 OrElse lCurrentCageX = K1 Then
                                        '
                                        lDop1 = vPozicIgrok20(m, 3)
                                        lDop2 = vPozicIgrok20(m, 4)
                                        lDop3 = vPozicIgrok20(m, 5)
                                        lMatch = 0
                                        ' The rows link when either cage of the 24-row appears
                                        ' among columns 3 to 5 of the 20-row. With lCage1 = 5,
                                        ' lCage2 = 9 and lDop1..3 = 3, 9, 12, lCage2 matches, so
                                        ' lMatch becomes 1.
                                        If lCage1 = lDop1 OrElse lCage1 = lDop2 OrElse lCage1 = lDop3 Then lMatch = 1
                                        If lCage2 = lDop1 OrElse lCage2 = lDop2 OrElse lCage2 = lDop3 Then lMatch = 1
                                        ' fCourseIsResolved_2 must hold for this side. When Igrok
                                        ' is "+", fCheck_DangerousCagesAtDagger must also be false
                                        ' for the candidate. When Igrok is "0", that danger check
                                        ' is skipped. Any other Igrok value rejects every
                                        ' candidate.
                                        If lMatch = 1 Then
                                            '
                                            If f2.fCourseIsResolved_2(vPos2_1, Flag1) And _
                                                ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vPos2_1)) Or Igrok = "0") Then
                                                ' Only the 24-row's column-0 value is reported. The
                                                ' 20-row serves as confirmation and contributes
                                                ' nothing to the result.
                                                vPozicIgrok = vPos2_1
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If

                Next
            Next
            '
        End If
        '
        '
        '============================================
        If Flag1 = Black_King Then
            ' This block mirrors the one above on the Protivnik tables, with two differences: it
            ' uses a different advantage test and applies a stricter final check.
            Dim i As Integer
            Dim I1, J1, K1, L1, M1, N1, N2, N3, O1, P1 As Integer
            Dim lCurrentCageX As Integer
            Dim lCage1, lCage2 As Integer
            Dim lDop1, lDop2, lDop3 As Integer
            Dim lMatch As Integer
            '
            For i = 0 To vNumPozicProtivnik27 - 1
                '
                I1 = vPozicProtivnik27(i, 0)
                J1 = vPozicProtivnik27(i, 1)
                K1 = vPozicProtivnik27(i, 2)
                L1 = vPozicProtivnik27(i, 3)
                M1 = vPozicProtivnik27(i, 4)
                ' vPos2_1 is reset per 27-row here as well. The 24-row filter below must accept a
                ' row before the inner scan can use it.
                vPos2_1 = -1
                For k As Integer = 0 To vNumPozicProtivnik24 - 1
                    vPos1_1 = vPozicProtivnik24(k, 0)
                    lCurrentCageX = vPos1_1
                    If lCurrentCageX = I1 OrElse lCurrentCageX = J1 OrElse lCurrentCageX = K1 Then
                        N1 = vPozicProtivnik24(k, 1)
                        N2 = vPozicProtivnik24(k, 4)
                        N3 = vPozicProtivnik24(k, 5)
                        O1 = vPozicProtivnik24(k, 2)
                        P1 = vPozicProtivnik24(k, 3)
                        ' fAdvantage_prize_4Z takes the place of fAdvantage_loss. A row is
                        ' rejected if that test is true for column 1, 4 or 5.
                        If (L1 <> O1) And (L1 <> P1) And (M1 <> O1) And (M1 <> P1) And _
                            Not f2.fAdvantage_prize_4Z(N1) And Not f2.fAdvantage_prize_4Z(N2) And Not f2.fAdvantage_prize_4Z(N3) Then
                            '
                            vPos2_1 = vPos1_1
                            ' The two cages that the 20-row must echo in its columns 3 to 5, as in
                            ' the other block.
                            lCage1 = vPozicProtivnik24(k, 2)
                            lCage2 = vPozicProtivnik24(k, 3)
                            '
                            For m As Integer = 0 To vNumPozicProtivnik20 - 1
                                vPos1_1 = vPozicProtivnik20(m, 0)
                                If vPos1_1 <> vPos2_1 Then
                                    '
                                    lCurrentCageX = vPos1_1
                                    If lCurrentCageX = I1 OrElse lCurrentCageX = J1 OrElse lCurrentCageX = K1 Then
                                        '
                                        lDop1 = vPozicProtivnik20(m, 3)
                                        lDop2 = vPozicProtivnik20(m, 4)
                                        lDop3 = vPozicProtivnik20(m, 5)
                                        lMatch = 0
                                        If lCage1 = lDop1 OrElse lCage1 = lDop2 OrElse lCage1 = lDop3 Then lMatch = 1
                                        If lCage2 = lDop1 OrElse lCage2 = lDop2 OrElse lCage2 = lDop3 Then lMatch = 1
                                        If lMatch = 1 Then
                                            ' fCourseIsResolved_2 must hold both for Flag1 (1) and
                                            ' for White_King (2). The Igrok condition is then
                                            ' applied as in the other block.
                                            If f2.fCourseIsResolved_2(vPos2_1, Flag1) And _
                                                f2.fCourseIsResolved_2(vPos2_1, White_King) And _
                                                ((Igrok = "+" And Not f2.fCheck_DangerousCagesAtDagger(vPos2_1)) Or Igrok = "0") Then
                                                '
                                                vPozicIgrok = vPos2_1
                                                ' Even on this side, the result goes to vPozicIgrok,
                                                ' the same field the other block writes.
                                                vFlag3 = 1
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If

                Next
            Next
            '
        End If
        '
        '
    End Sub
    '---------------------------------------------------  

    Private Sub fCourse_Double_FineTuning(ByVal vFlag1 As Integer)
        ' щадящая доводка в эндшпиле
        ' vFlag1 = 1 белые ;  = 0 чёрные
        ' рядом с превращениями...

        Dim I1, J1, K1, L1, M1, N1 As Integer
        Dim lFigure As Integer
        Dim lCurrentCageX As Integer
        Dim lDop1 As Integer
        Dim lDop2 As Integer
        '=========================================================================
        If vNumPozicIgrok26 <= 0 Then Exit Sub
        '
        For lCount As Integer = 0 To 12
            ' lCount runs from 0 to 12 outside both row loops, so it sets the priority. Every pair
            ' of rows is tried against case 0 before any pair is tried against case 1, and the
            ' first hit ends the routine.
            For I As Integer = 0 To vNumPozicIgrok26 - 1
                I1 = vPozicIgrok26(I, 0)
                J1 = vPozicIgrok26(I, 1)
                K1 = vPozicIgrok26(I, 6)
                L1 = vPozicIgrok26(I, 3)
                M1 = vPozicIgrok26(I, 2)
                For K As Integer = 0 To vNumPozicIgrok26 - 1
                    N1 = vPozicIgrok26(K, 0)
                    lFigure = vPozicIgrok26(K, 1)
                    lDop2 = vPozicIgrok26(K, 6)
                    lCurrentCageX = vPozicIgrok26(K, 3)
                    lDop1 = vPozicIgrok26(K, 2)
                    ' A pair needs two distinct rows with the same column 0. Their column 1 must
                    ' differ unless M1 is 11. For example, two rows both at 57 with column 1 of 3
                    ' and 6 qualify. Equal column 1 values qualify only when row I's column 2 is
                    ' 11.
                    If I <> K AndAlso I1 = N1 AndAlso (J1 <> lFigure OrElse M1 = 11) Then
                        Dim Flag1 As Integer = 0
                        ' при превращении поля получившейся дамки рядом
                        If I1 = 94 And lCount = 7 Then v1 = v1
                        ' Each lCount fixes one pairing of row I's column 2 (M1) with row K's
                        ' column 2 (lDop1). At lCount 4, M1 = 4 paired with lDop1 = 2 is accepted,
                        ' and that pair wins over M1 = 2 with lDop1 = 1, which is only reached at
                        ' lCount 6.
                        If (lCount = 1 And (M1 = C_F4 Or M1 = C_F5) And lDop1 = 4) Or _
                        (lCount = 2 And (M1 = C_F4 Or M1 = C_F5) And lDop1 = 2) Or _
                        (lCount = 3 And (M1 = C_F4 Or M1 = C_F5) And lDop1 = 1) Or _
                        (lCount = 4 And M1 = 4 And lDop1 = 2) Or _
                        (lCount = 5 And M1 = 4 And lDop1 = 1) Or _
                        (lCount = 6 And M1 = 2 And lDop1 = 1) Or _
                        (lCount = 8 And M1 = 13 And (lDop1 = C_F4 Or lDop1 = C_F5)) Or _
                        (lCount = 9 And M1 = 13 And lDop1 = 4) Or _
                        (lCount = 10 And M1 = 13 And lDop1 = 2) Or _
                        (lCount = 12 And M1 = 11 And lDop1 <> 11) Then
                            ' These cases count only when vFlag1 is 1. Case 7 alone needs vFlag1 =
                            ' 0, so any other vFlag1 value accepts nothing.
                            If vFlag1 = 1 Then Flag1 = 1
                        End If
                        ' при перемещении фигуры на одну пустую клетку по диагонали сверху вниз 
                        ' поле, на которое не переместилась, лежит рядом с поличившимся превр.полем
                        If lCount = 0 And (M1 = C_F4 Or M1 = C_F5) And (lDop1 = C_F4 Or lDop1 = C_F5) And (lCurrentCageX <> J1) And (L1 <> lFigure) Then
                            ' Case 0 needs both rows' column 2 in C_F4/C_F5 plus two cross checks.
                            ' Row K's column 3 must differ from row I's column 1, and row I's
                            ' column 3 must differ from row K's column 1.
                            If vFlag1 = 1 Then Flag1 = 1
                        End If
                        ' Case 7 needs column 2 equal to 1 in both rows, with differing column 6.
                        ' It is the only case gated on vFlag1 = 0.
                        If lCount = 7 And M1 = 1 And lDop1 = 1 And (lDop2 <> K1) Then
                            If vFlag1 = 0 Then Flag1 = 1
                        End If
                        ' Case 11 compares row K's column 6 with row I's column 3, a cross-column
                        ' test unlike the same-column test of case 7.
                        If lCount = 11 And M1 = 13 And lDop1 = 1 And (lDop2 <> L1) Then
                            If vFlag1 = 1 Then Flag1 = 1
                        End If

                        ' The reported value is I1, the column-0 value that both rows share.
                        If Flag1 = 1 Then
                            vPozicIgrok = I1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
            Next
        Next
        '
    End Sub
    '------------------------------------------------------------------------------------------------
    Private Sub fCourse_Double_FineTuning_2()
        ' доводка в эндшпиле, при которой тип хода определяется диагнрамным типом
        '=========================================================================
        '
        Dim I1, J1, K1, L1, M1, N1 As Integer
        Dim lFigure As Integer
        Dim lCurrentCageX As Integer
        Dim lDop1 As Integer
        Dim lDop2 As Integer
        ' lType1 takes the place of a side flag as the gate. It is passed to f2.fComposition2 with
        ' vPozicProtivnik2 and vPozicProtivnik5, and its value afterwards decides cases 7 and 11.
        Dim lType1 As Integer
        '=========================================================================
        If vNumPozicIgrok26 <= 0 Then Exit Sub
        '
        ' 
        f2.fComposition2(vPozicProtivnik2, vPozicProtivnik5, 2, lType1)
        '
        For lCount As Integer = 0 To 12
            ' The scan, columns, pair condition and lCount priority are the same as in
            ' fCourse_Double_FineTuning. Only the gating of cases differs.
            For I As Integer = 0 To vNumPozicIgrok26 - 1
                I1 = vPozicIgrok26(I, 0)
                J1 = vPozicIgrok26(I, 1)
                K1 = vPozicIgrok26(I, 6)
                L1 = vPozicIgrok26(I, 3)
                M1 = vPozicIgrok26(I, 2)
                For K As Integer = 0 To vNumPozicIgrok26 - 1
                    N1 = vPozicIgrok26(K, 0)
                    lFigure = vPozicIgrok26(K, 1)
                    lDop2 = vPozicIgrok26(K, 6)
                    lCurrentCageX = vPozicIgrok26(K, 3)
                    lDop1 = vPozicIgrok26(K, 2)
                    ' Two distinct rows with the same column 0 are needed, with differing column 1
                    ' unless M1 is 11.
                    If I <> K AndAlso I1 = N1 AndAlso (J1 <> lFigure OrElse M1 = 11) Then
                        Dim Flag1 As Integer = 0
                        ' при превращении поля получившейся дамки рядом
                        If I1 = 94 And lCount = 7 Then v1 = v1
                        If (lCount = 1 And (M1 = C_F4 Or M1 = C_F5) And lDop1 = 4) Or _
                        (lCount = 2 And (M1 = C_F4 Or M1 = C_F5) And lDop1 = 2) Or _
                        (lCount = 3 And (M1 = C_F4 Or M1 = C_F5) And lDop1 = 1) Or _
                        (lCount = 4 And M1 = 4 And lDop1 = 2) Or _
                        (lCount = 5 And M1 = 4 And lDop1 = 1) Or _
                        (lCount = 6 And M1 = 2 And lDop1 = 1) Or _
                        (lCount = 8 And M1 = 13 And (lDop1 = C_F4 Or lDop1 = C_F5)) Or _
                        (lCount = 9 And M1 = 13 And lDop1 = 4) Or _
                        (lCount = 10 And M1 = 13 And lDop1 = 2) Or _
                        (lCount = 12 And M1 = 11 And lDop1 <> 11) Then
                            ' Cases 1 to 6 and 8 to 10 and 12 are accepted here whatever side is
                            ' to move.
                            Flag1 = 1
                        End If
                        ' при перемещении фигуры на одну пустую клетку по диагонали сверху вниз 
                        ' поле, на которое не переместилась, лежит рядом с поличившимся превр.полем
                        If lCount = 0 And (M1 = C_F4 Or M1 = C_F5) And (lDop1 = C_F4 Or lDop1 = C_F5) And (lCurrentCageX <> J1) And (L1 <> lFigure) Then
                            ' Case 0 is likewise ungated, with the same cross-column conditions as
                            ' in the first routine.
                            Flag1 = 1
                        End If
                        ' Cases 7 and 11 count only when lType1 is 0. Otherwise those lCount
                        ' passes find nothing, and the loop moves on to the next priority.
                        If lCount = 7 And M1 = 1 And lDop1 = 1 And (lDop2 <> K1) Then
                            If lType1 = 0 Then Flag1 = 1
                        End If
                        If lCount = 11 And M1 = 13 And lDop1 = 1 And (lDop2 <> L1) Then
                            If lType1 = 0 Then Flag1 = 1
                        End If

                        If Flag1 = 1 Then
                            vPozicIgrok = I1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
            Next
        Next
        '
    End Sub
    '---------------------------------------------------  
    Private Sub fCourse_FineTuning(ByVal vF As Integer)
        ' доводка двойных позиций до легко выигрывающих

        '
        Dim ShagnutC1, ShagnutC2, KudaC1 As Integer
        Dim ShagnutK2 As Integer
        Dim KudaC2 As Integer
        Dim L1 As Integer
        '
        '=========================================================================
        ' исчерпывающий перебор двойных по типу хода "в тупик или патовую ситуацию"
        '========================================================================
        If vF = -1 Then
            '
            If vNumPozicIgrok36 > 0 Then
                '
                For X1 As Integer = 0 To vNumPozicIgrok36 - 1
                    '
                    ShagnutC1 = vPozicIgrok36(X1, 0)
                    ' When vF is -1, only vPozicIgrok36 is read. The first row in table order
                    ' whose column 1 is at least 7 and whose column 0 passes fCourseIsResolved
                    ' with 2 is chosen.
                    KudaC1 = vPozicIgrok36(X1, 1)
                    If KudaC1 >= 7 Then
                        If f2.fCourseIsResolved(ShagnutC1, 2) Then
                            vPozicIgrok = ShagnutC1
                            vFlag3 = 1
                            Exit Sub
                        End If
                    End If
                Next
                '
            End If

        Else
            ' When vF is 0, the loop sweeps target values from 12 down to 1 in steps of -1. When
            ' vF is 1 to 12, only that single value is tried.
            If vF = 0 Then
                ShagnutC1 = 12 : ShagnutC2 = 1 : L1 = -1
            ElseIf vF > 0 And vF <= 12 Then
                ShagnutC1 = vF : ShagnutC2 = vF : L1 = 1
            End If
            '
            '=========================================================================
            ' исчерпывающий перебор двойных по типу целевого хода
            ' 0 основной спектр, 1 спектр на выигрыш темпа
            '========================================================================
            For KudaC2 = ShagnutC1 To ShagnutC2 Step L1
                '
                For X2 As Integer = 0 To vNumPozicIgrok26 - 1
                    ' 
                    ShagnutK2 = vPozicIgrok26(X2, 2)

                    '*************************************************************
                    ' только там где это выигрывает время
                    If ShagnutK2 = KudaC2 Then
                        ' ShagnutC1 and ShagnutC2 are reused here for table values. This does not
                        ' disturb the sweep, because a VB For loop evaluates its start, end and
                        ' step once, before the first pass.
                        ShagnutC2 = vPozicIgrok26(X2, 0)
                        ' Rows whose column 2 is 1, 2, 4, C_F4 or C_F5 must pass
                        ' fNotToLoseAdvantage on column 1. With vF = 0, a row whose column 2 is 4
                        ' is reached at KudaC2 = 4, after every row with a higher column-2 value
                        ' has been tried.
                        If (ShagnutK2 = 1 Or ShagnutK2 = 2 Or ShagnutK2 = 4) Or (ShagnutK2 = C_F4 Or ShagnutK2 = C_F5) Then
                            ShagnutC1 = vPozicIgrok26(X2, 1)
                            If f2.fNotToLoseAdvantage(ShagnutC1, -1, -1, 0) Then
                                ' A row with column 2 equal to 1 also needs fCourseIsPossible with
                                ' 2 on column 1. Rows with 2, 4, C_F4 or C_F5 are accepted on the
                                ' advantage test alone.
                                If ShagnutK2 = 1 Then '  если нацелились мешать свой пешке
                                    If f2.fCourseIsPossible(ShagnutC1, 2) Then
                                        vPozicIgrok = ShagnutC2
                                        vFlag3 = 1
                                        Exit Sub
                                    End If
                                Else
                                    vPozicIgrok = ShagnutC2
                                    vFlag3 = 1
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' Every other column-2 value skips the advantage test. Such a row is
                            ' accepted when fCourseIsPossible holds for column 0, which is also
                            ' the value reported.
                            If f2.fCourseIsPossible(ShagnutC2, 2) Then
                                vPozicIgrok = ShagnutC2
                                vFlag3 = 1
                                Exit Sub
                            End If
                        End If
                    End If
                    '*************************************************************
                Next
                '
            Next
        End If
        '
    End Sub
    '------------------------------------------------------------------------------------------------

End Class
