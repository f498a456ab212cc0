' Four private routines cross-match rows of the shared combination tables in myGlobalData (the
' 1.2, 1.5, 2.0, 2.4 and 2.7 position arrays, each with a vNum count of valid rows). For each
' pairing that passes the f2 predicate checks, they report positions through fMass3_Mass26. Every
' routine scans twice. The Igrok pass filters with fAdvantage_loss or fNotToLoseAdvantage and
' passes 2 as the fourth argument. The Protivnik pass filters with fAdvantage_prize_4Z or
' fAdvantage_prize and passes 1. The third argument is 12, 4, 3 or 5 depending on the routine. The
' tables must be filled before any routine runs, and fF1_4Z_4Z and fF2_3_3Z use the shared
' vCountS, vPos2_1 and vPos3_1 as scratch, so after a call those hold only values from the last
' outer row.
Partial Public Class myPriv1

    ''' <summary>
    ''' Joins each 2.0 row to the 1.5 rows that share its column-0 position. For each pair that
    ''' passes the gate, it reports the 1.5 column-2 and/or column-1 value with code 12, passing
    ''' along the 1.5 column-3 value and the 2.0 column-1 value. The Igrok and Protivnik halves
    ''' mirror each other with opposite predicate polarity.
    ''' </summary>
    Private Sub fF4Z_2()
        Dim IgrokCoordY20 As Integer
        Dim IgrokPos20 As Integer
        Dim IgrokPos15 As Integer
        Dim IgrokFlagOpredeleno As Integer
        Dim IgrokPos As Integer
        Dim IgrokCoordYa As Integer
        Dim IgrokCoordYb As Integer
        Dim IgrokCoordY As Integer
        Dim IgrokCoordY_f As Integer
        Dim IgrokCoordY_f1 As Integer
        Dim ProtivnikCoordY20 As Integer
        Dim ProtivnikPos20 As Integer
        Dim ProtivnikPos15 As Integer
        Dim ProtivnikFlagOpredeleno As Integer
        Dim ProtivnikPos As Integer
        Dim ProtivnikCoordYa As Integer
        Dim ProtivnikCoordYb As Integer
        Dim ProtivnikCoordY As Integer
        Dim ProtivnikCoordY_f As Integer
        Dim ProtivnikCoordY_f1 As Integer
        Dim j As Integer
        Dim im As Integer
        Dim jm As Integer
        Dim km As Integer

        ' The loops are bounded by the vNum counts, not the array sizes, so rows beyond a count
        ' are never read; a count of 0 skips that side entirely.
        For im = 0 To myGlobalData.vNumPozicIgrok20 - 1
            IgrokPos20 = myGlobalData.vPozicIgrok20(im, 0)     'Позиция протогонца ИГРОК из комбинации 2.0
            IgrokCoordY20 = myGlobalData.vPozicIgrok20(im, 1)     'Координата Y
            ' A 2.0 row is dropped before any 1.5 row is read when fAdvantage_loss returns True
            ' for its column-1 value. The inner loop is a full scan, so work grows as rows(2.0)
            ' times rows(1.5).
            If myGlobalData.f2.fAdvantage_loss(IgrokCoordY20) = False Then
                For jm = 0 To myGlobalData.vNumPozicIgrok15 - 1
                    IgrokPos15 = myGlobalData.vPozicIgrok15(jm, 0)     'Позиция протогонца ИГРОК из комбинации 1.5
                    ' Several 1.5 rows may share the 2.0 position, and each of them is processed
                    ' on its own.
                    If IgrokPos15 = IgrokPos20 Then
                        IgrokCoordYa = myGlobalData.vPozicIgrok15(jm, 0)     'Координата X
                        IgrokCoordYb = myGlobalData.vPozicIgrok15(jm, 1)     'Координата Y
                        IgrokCoordY = myGlobalData.vPozicIgrok15(jm, 2)     'Координата Y
                        IgrokCoordY_f = myGlobalData.vPozicIgrok15(jm, 6)     'Координата Y f
                        IgrokCoordY_f1 = myGlobalData.vPozicIgrok15(jm, 7)     'Координата Y f1
                        IgrokPos = myGlobalData.vPozicIgrok15(jm, 3)     'Позиция
                        ' Column 8 is read so that the "+" branch of the gate below can require it
                        ' to be 0.
                        IgrokFlagOpredeleno = myGlobalData.vPozicIgrok15(jm, 8)     'Флаг определенности
                        ' All terms must hold: fCourseIsResolved with side code 2; the 1.5
                        ' column-3 value differs from 2.0 columns 3, 4 and 5; fNotToLoseAdvantage
                        ' accepts the position; and the marker test passes. With marker "0" the
                        ' fCheck_ClosingCagesPlugDagger result decides, with "+" the flag must be
                        ' 0, and any other marker fails. VB And does not short-circuit, so every
                        ' f2 call here runs even after a term is already False.
                        If myGlobalData.f2.fCourseIsResolved(IgrokPos15, 2) = True And myGlobalData.vPozicIgrok15(jm, 3) <> myGlobalData.vPozicIgrok20(im, 3) And myGlobalData.vPozicIgrok15(jm, 3) <> myGlobalData.vPozicIgrok20(im, 4) And myGlobalData.vPozicIgrok15(jm, 3) <> myGlobalData.vPozicIgrok20(im, 5) And _
                               myGlobalData.f2.fNotToLoseAdvantage(IgrokPos15, -1, -1, 1) = True And _
                               ((myGlobalData.Igrok = "0" And myGlobalData.f2.fCheck_ClosingCagesPlugDagger(IgrokPos15) = False) Or (myGlobalData.Igrok = "+" And IgrokFlagOpredeleno = 0)) = True Then
                            ' Column 2 is reported when column 1 passes fNotToLoseAdvantage alone
                            ' and columns 6 and 7 each pass with column 2 as the third argument.
                            ' Example: with column 1 = 14 and column 2 = 20, this test checks 14,
                            ' then 6 and 7 against 20, and reports 20.
                            If (myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordYb, -1, -1, 1) = True And myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordY_f, -1, IgrokCoordY, 1) = True And myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordY_f1, -1, IgrokCoordY, 1) = True) = True Then
                                Call fMass3_Mass26(IgrokCoordY, IgrokPos15, 12, 2, -1, IgrokPos, -1, IgrokCoordY20)
                            End If
                            ' This is the mirror test: column 1 is reported when column 2 passes
                            ' and columns 6 and 7 pass against column 1. The two tests are
                            ' independent, so one pair can report both columns, one of them, or
                            ' neither.
                            If (myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordY, -1, -1, 1) = True And myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordY_f, -1, IgrokCoordYb, 1) = True And myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordY_f1, -1, IgrokCoordYb, 1) = True) = True Then
                                Call fMass3_Mass26(IgrokCoordYb, IgrokPos15, 12, 2, -1, IgrokPos, -1, IgrokCoordY20)
                            End If
                        End If
                    End If
                Next jm
            End If
        Next im

        ' The Protivnik pass repeats the join with the predicates inverted: a value is acceptable
        ' when fAdvantage_prize or fAdvantage_prize_4Z returns False. Side code 1 goes to
        ' fCourseIsResolved and fMass3_Mass26.
        For j = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            ProtivnikPos20 = myGlobalData.vPozicProtivnik20(j, 0)     'Позиция протогонца ПРОТИВНИК из комбинации 2.0
            ProtivnikCoordY20 = myGlobalData.vPozicProtivnik20(j, 1)     'Координата Y
            ' The single-argument fAdvantage_prize_4Z plays the role that fAdvantage_loss plays on
            ' the Igrok side, and likewise must return False for the row to continue.
            If myGlobalData.f2.fAdvantage_prize_4Z(ProtivnikCoordY20) = False Then
                For km = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                    ProtivnikPos15 = myGlobalData.vPozicProtivnik15(km, 0)     'Позиция протогонца ПРОТИВНИК из комбинации 1.5
                    If ProtivnikPos15 = ProtivnikPos20 Then
                        ProtivnikCoordYa = myGlobalData.vPozicProtivnik15(km, 0)     'Координата X
                        ProtivnikCoordYb = myGlobalData.vPozicProtivnik15(km, 1)     'Координата Y
                        ProtivnikCoordY = myGlobalData.vPozicProtivnik15(km, 2)     'Координата Y
                        ProtivnikCoordY_f = myGlobalData.vPozicProtivnik15(km, 6)     'Координата Y f
                        ProtivnikCoordY_f1 = myGlobalData.vPozicProtivnik15(km, 7)     'Координата Y f1
                        ProtivnikPos = myGlobalData.vPozicProtivnik15(km, 3)     'Позиция
                        ProtivnikFlagOpredeleno = myGlobalData.vPozicProtivnik15(km, 8)     'Флаг определенности
                        ' This is the same gate as the Igrok branch but keyed on
                        ' myGlobalData.Protivnik. The "0"/"+" split and the evaluation of every f2
                        ' call apply unchanged.
                        If myGlobalData.f2.fCourseIsResolved(ProtivnikPos15, 1) = True And myGlobalData.vPozicProtivnik15(km, 3) <> myGlobalData.vPozicProtivnik20(j, 3) And myGlobalData.vPozicProtivnik15(km, 3) <> myGlobalData.vPozicProtivnik20(j, 4) And myGlobalData.vPozicProtivnik15(km, 3) <> myGlobalData.vPozicProtivnik20(j, 5) And _
                               myGlobalData.f2.fAdvantage_prize(ProtivnikPos15, -1, -1, 1) = False And _
                               ((myGlobalData.Protivnik = "0" And myGlobalData.f2.fCheck_ClosingCagesPlugDagger(ProtivnikPos15) = False) Or (myGlobalData.Protivnik = "+" And ProtivnikFlagOpredeleno = 0)) = True Then
                            ' Column 2 is reported when column 1, and columns 6 and 7 checked
                            ' against column 2, all make fAdvantage_prize return False.
                            If (myGlobalData.f2.fAdvantage_prize(ProtivnikCoordYb, -1, -1, 1) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikCoordY_f, -1, ProtivnikCoordY, 1) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikCoordY_f1, -1, ProtivnikCoordY, 1) = False) = True Then
                                Call fMass3_Mass26(ProtivnikCoordY, ProtivnikPos15, 12, 1, -1, ProtivnikPos, -1, ProtivnikCoordY20)
                            End If
                            ' The mirror test reports column 1 and can fire in the same pass as
                            ' the test above.
                            If (myGlobalData.f2.fAdvantage_prize(ProtivnikCoordY, -1, -1, 1) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikCoordY_f, -1, ProtivnikCoordYb, 1) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikCoordY_f1, -1, ProtivnikCoordYb, 1) = False) = True Then
                                Call fMass3_Mass26(ProtivnikCoordYb, ProtivnikPos15, 12, 1, -1, ProtivnikPos, -1, ProtivnikCoordY20)
                            End If
                        End If
                    End If
                Next km
            End If
        Next j

    End Sub

    ''' <summary>
    ''' For each 2.7 row of three positions, this finds the 2.0 rows whose position is one of the
    ''' three and reports the other two with code 4 and the 2.7 column-3 value. Each side runs only
    ''' when its marker is "0"; for "+" or any other value that side does nothing.
    ''' </summary>
    Private Sub fF3Z_4Z()
        Dim IgrokPos20 As Integer
        Dim IgrokFlagOpredeleno As Integer
        Dim ProtivnikPos20 As Integer
        Dim ProtivnikFlagOpredeleno As Integer
        Dim myPoz1 As Integer
        Dim myPoz2 As Integer
        Dim myPoz3 As Integer
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim l As Integer

        ' Only the Igrok block depends on this marker; the Protivnik block below is gated
        ' separately by its own marker.
        If myGlobalData.Igrok = "0" Then

            'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.7
            'Цикл по количеству позиций ИГРОКА №2.7
            For i = 0 To myGlobalData.vNumPozicIgrok27 - 1
                'Присваиваем позиции трех протогонцев
                myPoz1 = myGlobalData.vPozicIgrok27(i, 0)
                myPoz2 = myGlobalData.vPozicIgrok27(i, 1)
                myPoz3 = myGlobalData.vPozicIgrok27(i, 2)
                ' Column 3 is both the flag passed to fMass3_Mass26 and one of the two 2.7 values
                ' (with column 4) that must differ from 2.0 columns 3 to 5.
                IgrokFlagOpredeleno = myGlobalData.vPozicIgrok27(i, 3)

                'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.0
                'Цикл по количеству позиций ИГРОКА №2.0
                For j = 0 To myGlobalData.vNumPozicIgrok20 - 1
                    ' Every 2.0 row is checked against every 2.7 row, so a 2.0 position appearing
                    ' in several 2.7 rows is reported once per row that passes.
                    IgrokPos20 = myGlobalData.vPozicIgrok20(j, 0)     'Позиция протогонца ИГРОК из комбинации 2.0
                    If ((IgrokPos20 = myPoz1 Or IgrokPos20 = myPoz2 Or IgrokPos20 = myPoz3)) = True Then
                        ' Six inequalities require 2.7 columns 3 and 4 to share no value with 2.0
                        ' columns 3, 4 and 5. The matched position must also pass
                        ' fNotToLoseAdvantage with 0 as the last argument.
                        If (myGlobalData.vPozicIgrok27(i, 3) <> myGlobalData.vPozicIgrok20(j, 3) And _
                            myGlobalData.vPozicIgrok27(i, 3) <> myGlobalData.vPozicIgrok20(j, 4) And _
                            myGlobalData.vPozicIgrok27(i, 3) <> myGlobalData.vPozicIgrok20(j, 5) And _
                            myGlobalData.vPozicIgrok27(i, 4) <> myGlobalData.vPozicIgrok20(j, 3) And _
                            myGlobalData.vPozicIgrok27(i, 4) <> myGlobalData.vPozicIgrok20(j, 4) And _
                            myGlobalData.vPozicIgrok27(i, 4) <> myGlobalData.vPozicIgrok20(j, 5) And myGlobalData.f2.fNotToLoseAdvantage(IgrokPos20, -1, -1, 0) = True) = True Then
                            ' The three Ifs report the two positions other than the matched one.
                            ' For positions (5, 8, 9) and a 2.0 position of 8, calls go out for 5
                            ' and 9. Each If is tested separately, so a row with a repeated
                            ' position triggers more than one block.
                            If IgrokPos20 = myPoz1 Then
                                Call fMass3_Mass26(myPoz2, IgrokPos20, 4, 2, IgrokFlagOpredeleno, -1, -1, -1)
                                Call fMass3_Mass26(myPoz3, IgrokPos20, 4, 2, IgrokFlagOpredeleno, -1, -1, -1)
                            End If
                            If IgrokPos20 = myPoz2 Then
                                Call fMass3_Mass26(myPoz1, IgrokPos20, 4, 2, IgrokFlagOpredeleno, -1, -1, -1)
                                Call fMass3_Mass26(myPoz3, IgrokPos20, 4, 2, IgrokFlagOpredeleno, -1, -1, -1)
                            End If
                            If IgrokPos20 = myPoz3 Then
                                Call fMass3_Mass26(myPoz1, IgrokPos20, 4, 2, IgrokFlagOpredeleno, -1, -1, -1)
                                Call fMass3_Mass26(myPoz2, IgrokPos20, 4, 2, IgrokFlagOpredeleno, -1, -1, -1)
                            End If
                        End If
                    End If
                Next j

            Next i

        End If

        ' The Protivnik block uses the same matching, but a position is accepted when
        ' fAdvantage_prize returns False, and side code 1 is passed.
        If myGlobalData.Protivnik = "0" Then

            'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.7
            'Цикл по количеству позиций Противника №2.7
            For k = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                'Присваиваем позиции трех протогонцев
                myPoz1 = myGlobalData.vPozicProtivnik27(k, 0)
                myPoz2 = myGlobalData.vPozicProtivnik27(k, 1)
                myPoz3 = myGlobalData.vPozicProtivnik27(k, 2)
                ProtivnikFlagOpredeleno = myGlobalData.vPozicProtivnik27(k, 3)

                'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.0
                'Цикл по количеству позиций Противника №2.0
                For l = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                    ProtivnikPos20 = myGlobalData.vPozicProtivnik20(l, 0)     'Позиция протогонца ПРОТИВНИК из комбинации 2.0
                    If ((ProtivnikPos20 = myPoz1 Or ProtivnikPos20 = myPoz2 Or ProtivnikPos20 = myPoz3)) = True Then
                        ' This applies the same no-shared-value test between 2.7 columns 3 and 4
                        ' and 2.0 columns 3 to 5.
                        If (myGlobalData.vPozicProtivnik27(k, 3) <> myGlobalData.vPozicProtivnik20(l, 3) And _
                            myGlobalData.vPozicProtivnik27(k, 3) <> myGlobalData.vPozicProtivnik20(l, 4) And _
                            myGlobalData.vPozicProtivnik27(k, 3) <> myGlobalData.vPozicProtivnik20(l, 5) And _
                            myGlobalData.vPozicProtivnik27(k, 4) <> myGlobalData.vPozicProtivnik20(l, 3) And _
                            myGlobalData.vPozicProtivnik27(k, 4) <> myGlobalData.vPozicProtivnik20(l, 4) And _
                            myGlobalData.vPozicProtivnik27(k, 4) <> myGlobalData.vPozicProtivnik20(l, 5) And myGlobalData.f2.fAdvantage_prize(ProtivnikPos20, -1, -1, 0) = False) = True Then
                            If ProtivnikPos20 = myPoz1 Then
                                Call fMass3_Mass26(myPoz2, ProtivnikPos20, 4, 1, ProtivnikFlagOpredeleno, -1, -1, -1)
                                Call fMass3_Mass26(myPoz3, ProtivnikPos20, 4, 1, ProtivnikFlagOpredeleno, -1, -1, -1)
                            End If
                            If ProtivnikPos20 = myPoz2 Then
                                Call fMass3_Mass26(myPoz1, ProtivnikPos20, 4, 1, ProtivnikFlagOpredeleno, -1, -1, -1)
                                Call fMass3_Mass26(myPoz3, ProtivnikPos20, 4, 1, ProtivnikFlagOpredeleno, -1, -1, -1)
                            End If
                            If ProtivnikPos20 = myPoz3 Then
                                Call fMass3_Mass26(myPoz1, ProtivnikPos20, 4, 1, ProtivnikFlagOpredeleno, -1, -1, -1)
                                Call fMass3_Mass26(myPoz2, ProtivnikPos20, 4, 1, ProtivnikFlagOpredeleno, -1, -1, -1)
                            End If
                        End If
                    End If
                Next l

            Next k

        End If

    End Sub


    ''' <summary>
    ''' For each 1.2 row, this counts 2.0 rows whose position is one of the row's four values
    ''' (columns 0 to 3) and passes the side filter. On the second hit it reports with code 3 each
    ''' of the four values that matches neither hit. The shared vCountS, vPos2_1 and vPos3_1 hold
    ''' the running count and the two hits.
    ''' </summary>
    Private Sub fF1_4Z_4Z()
        Dim IgrokPos12 As Integer
        Dim IgrokCoordY12 As Integer
        Dim IgrokFixY As Integer
        Dim IgrokColor12p2 As Integer
        Dim IgrokCoordY20 As Integer
        Dim IgrokPos20 As Integer
        Dim ProtivnikPos12 As Integer
        Dim ProtivnikCoordY12 As Integer
        Dim ProtivnikFixY As Integer
        Dim ProtivnikColor12p2 As Integer
        Dim ProtivnikCoordY20 As Integer
        Dim ProtivnikPos20 As Integer
        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim l As Integer

        'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 1.2 на реальной доске
        'Цикл по количеству позиций ИГРОКА №1.2
        For i = 0 To myGlobalData.vNumPozicIgrok12 - 1
            'Присваиваем позицию протогонца
            IgrokPos12 = myGlobalData.vPozicIgrok12(i, 0)
            'Присваиваем координату Y
            IgrokCoordY12 = myGlobalData.vPozicIgrok12(i, 1)
            'Присваиваем координату Y фиксируемого игрока
            IgrokFixY = myGlobalData.vPozicIgrok12(i, 2)
            'Присваиваем цвет риски, ведущей от фиксатора к косвенному протогонцу
            IgrokColor12p2 = myGlobalData.vPozicIgrok12(i, 3)

            ' The counters are reset for each 1.2 row, so hits never carry over between rows; -1
            ' marks "no hit yet".
            myGlobalData.vCountS = 0
            myGlobalData.vPos2_1 = -1
            myGlobalData.vPos3_1 = -1

            'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.0
            'Цикл по количеству позиций ИГРОКА №2.0
            For j = 0 To myGlobalData.vNumPozicIgrok20 - 1
                IgrokPos20 = myGlobalData.vPozicIgrok20(j, 0)     'Позиция протогонца ИГРОК из комбинации 2.0
                ' A row repeating the first hit's position is skipped, so it cannot become the
                ' second hit. A row repeating the second hit is not skipped, but it only raises
                ' the count past 2, which triggers nothing.
                If (IgrokPos20 <> myGlobalData.vPos2_1) Then
                    ' A row counts as a hit only if its position equals one of the four 1.2 values
                    ' and fAdvantage_loss returns False for its column 1.
                    If ((IgrokPos20 = IgrokPos12 Or IgrokPos20 = IgrokCoordY12 Or IgrokPos20 = IgrokFixY Or IgrokPos20 = IgrokColor12p2)) = True Then
                        IgrokCoordY20 = myGlobalData.vPozicIgrok20(j, 1)     'Координата Y
                        If myGlobalData.f2.fAdvantage_loss(IgrokCoordY20) = False Then
                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                            ' A count of 1 records the first hit, and a count of 2 records the
                            ' second and reports. Counts of 3 or more match neither If, so any
                            ' later hits are ignored.
                            If myGlobalData.vCountS = 1 Then myGlobalData.vPos2_1 = IgrokPos20
                            If myGlobalData.vCountS = 2 Then
                                myGlobalData.vPos3_1 = IgrokPos20
                                ' Example: values (10, 11, 12, 13) with hits 11 then 13 report 10
                                ' and 12 only. Equal values among the four are reported once per
                                ' column they occupy.
                                If (IgrokPos12 <> myGlobalData.vPos2_1 And IgrokPos12 <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(IgrokPos12, -1, 3, 2, -1, -1, -1, -1)
                                If (IgrokCoordY12 <> myGlobalData.vPos2_1 And IgrokCoordY12 <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(IgrokCoordY12, -1, 3, 2, -1, -1, -1, -1)
                                If (IgrokFixY <> myGlobalData.vPos2_1 And IgrokFixY <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(IgrokFixY, -1, 3, 2, -1, -1, -1, -1)
                                If (IgrokColor12p2 <> myGlobalData.vPos2_1 And IgrokColor12p2 <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(IgrokColor12p2, -1, 3, 2, -1, -1, -1, -1)
                            End If
                        End If
                    End If
                End If
            Next j

        Next i

        'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 1.2 на реальной доске
        'Цикл по количеству позиций Противника №1.2
        For k = 0 To myGlobalData.vNumPozicProtivnik12 - 1
            'Присваиваем позицию протогонца
            ProtivnikPos12 = myGlobalData.vPozicProtivnik12(k, 0)
            'Присваиваем координату Y
            ProtivnikCoordY12 = myGlobalData.vPozicProtivnik12(k, 1)
            'Присваиваем координату Y фиксируемого игрока
            ProtivnikFixY = myGlobalData.vPozicProtivnik12(k, 2)
            'Присваиваем цвет риски, ведущей от фиксатора к косвенному протогонцу
            ProtivnikColor12p2 = myGlobalData.vPozicProtivnik12(k, 3)

            ' The Protivnik pass uses the same reset per row. A hit needs fAdvantage_prize_4Z to
            ' return False on the 2.0 column-1 value, and side code 1 is passed.
            myGlobalData.vCountS = 0
            myGlobalData.vPos2_1 = -1
            myGlobalData.vPos3_1 = -1

            'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.0
            'Цикл по количеству позиций Противника №2.0
            For l = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                ProtivnikPos20 = myGlobalData.vPozicProtivnik20(l, 0)     'Позиция протогонца Противник из комбинации 2.0
                ' Repeats of the first hit are skipped exactly as on the Igrok side.
                If (ProtivnikPos20 <> myGlobalData.vPos2_1) Then
                    If ((ProtivnikPos20 = ProtivnikPos12 Or ProtivnikPos20 = ProtivnikCoordY12 Or ProtivnikPos20 = ProtivnikFixY Or ProtivnikPos20 = ProtivnikColor12p2)) = True Then
                        ProtivnikCoordY20 = myGlobalData.vPozicProtivnik20(l, 1)     'Координата Y
                        If myGlobalData.f2.fAdvantage_prize_4Z(ProtivnikCoordY20) = False Then
                            myGlobalData.vCountS = myGlobalData.vCountS + 1
                            If myGlobalData.vCountS = 1 Then myGlobalData.vPos2_1 = ProtivnikPos20
                            If myGlobalData.vCountS = 2 Then
                                myGlobalData.vPos3_1 = ProtivnikPos20
                                If (ProtivnikPos12 <> myGlobalData.vPos2_1 And ProtivnikPos12 <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(ProtivnikPos12, -1, 3, 1, -1, -1, -1, -1)
                                If (ProtivnikCoordY12 <> myGlobalData.vPos2_1 And ProtivnikCoordY12 <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(ProtivnikCoordY12, -1, 3, 1, -1, -1, -1, -1)
                                If (ProtivnikFixY <> myGlobalData.vPos2_1 And ProtivnikFixY <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(ProtivnikFixY, -1, 3, 1, -1, -1, -1, -1)
                                If (ProtivnikColor12p2 <> myGlobalData.vPos2_1 And ProtivnikColor12p2 <> myGlobalData.vPos3_1) = True Then Call fMass3_Mass26(ProtivnikColor12p2, -1, 3, 1, -1, -1, -1, -1)
                            End If
                        End If
                    End If
                End If
            Next l

        Next k

    End Sub

    ''' <summary>
    ''' For each 1.5 row, this first checks whether any 2.4 row qualifies. Only if one does, it
    ''' scans the 2.7 rows matching the same 1.5 values and reports with code 5 each of the two 2.7
    ''' values (columns 1 and 2) that the other one lets through. vCountS and vPos2_1 carry the
    ''' result of the first scan into the second.
    ''' </summary>
    Private Sub fF2_3_3Z()
        Dim IgrokPos15 As Integer
        Dim IgrokCoordY15 As Integer
        Dim IgrokCoordY_fW As Integer
        Dim IgrokPos24 As Integer
        Dim IgrokCoordY24 As Integer
        Dim IgrokColor24 As Integer
        Dim IgrokColor24_1 As Integer
        Dim IgrokCC3 As Integer
        Dim IgrokPos27 As Integer
        Dim IgrokCoordY27 As Integer
        Dim IgrokKodPos27 As Integer
        Dim ProtivnikPos15 As Integer
        Dim ProtivnikCoordY15 As Integer
        Dim ProtivnikCoordY_fW As Integer
        Dim ProtivnikPos24 As Integer
        Dim ProtivnikCoordY24 As Integer
        Dim ProtivnikColor24 As Integer
        Dim ProtivnikColor24_1 As Integer
        Dim ProtivnikCC3 As Integer
        Dim ProtivnikPos27 As Integer
        Dim ProtivnikCoordY27 As Integer
        Dim ProtivnikKodPos27 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 1.5
        'Цикл по количеству позиций ИГРОКА №1.5
        For i = 0 To myGlobalData.vNumPozicIgrok15 - 1
            IgrokPos15 = myGlobalData.vPozicIgrok15(i, 0)     'Позиция протогонца
            IgrokCoordY15 = myGlobalData.vPozicIgrok15(i, 1)     'Координата Y протогонца
            IgrokCoordY_fW = myGlobalData.vPozicIgrok15(i, 2)     'Координата Y
            ' These are reset for each 1.5 row. vPos2_1 ends as the position of the last
            ' qualifying 2.4 row, not the first, because every qualifying row overwrites it.
            myGlobalData.vCountS = 0
            myGlobalData.vPos2_1 = -1
            For j = 0 To myGlobalData.vNumPozicIgrok24 - 1
                IgrokPos24 = myGlobalData.vPozicIgrok24(j, 0)     'Позиция протогонца ИГРОК из комбинации 2.4
                ' A 2.4 row matches when its position equals any of 1.5 columns 0, 1 or 2.
                If (IgrokPos24 = IgrokPos15 Or IgrokPos24 = IgrokCoordY15 Or IgrokPos24 = IgrokCoordY_fW) = True Then
                    IgrokCoordY24 = myGlobalData.vPozicIgrok24(j, 4)     'Координата Y(номер)
                    IgrokColor24 = myGlobalData.vPozicIgrok24(j, 5)     'Цвет позиции
                    IgrokCC3 = myGlobalData.vPozicIgrok24(j, 2)     'Координата3
                    IgrokColor24_1 = myGlobalData.vPozicIgrok24(j, 1)     'Координата Y поля номер(интервал), в котором находится протогонец
                    ' Four 2.4 values (columns 4, 5, 0 and 1) must each pass fNotToLoseAdvantage
                    ' with column 2 as the second argument and 0 as the last. In addition, 1.5
                    ' column 3 must differ from 2.4 columns 2 and 3. The first three calls are
                    ' combined as plain Booleans, and And on Booleans gives the same result as
                    ' comparing each to True.
                    If (myGlobalData.f2.fNotToLoseAdvantage(IgrokCoordY24, IgrokCC3, -1, 0) And _
                        myGlobalData.f2.fNotToLoseAdvantage(IgrokColor24, IgrokCC3, -1, 0) And _
                        myGlobalData.f2.fNotToLoseAdvantage(IgrokPos24, IgrokCC3, -1, 0) And myGlobalData.f2.fNotToLoseAdvantage(IgrokColor24_1, IgrokCC3, -1, 0) = True And _
                        myGlobalData.vPozicIgrok15(i, 3) <> myGlobalData.vPozicIgrok24(j, 2) And myGlobalData.vPozicIgrok15(i, 3) <> myGlobalData.vPozicIgrok24(j, 3)) = True Then
                        myGlobalData.vCountS = myGlobalData.vCountS + 1
                        myGlobalData.vPos2_1 = IgrokPos24
                    End If
                End If
            Next j
            ' If no 2.4 row qualified, the 2.7 scan is skipped for this 1.5 row entirely.
            If myGlobalData.vCountS <> 0 Then       'Если есть определившиеся протогонцы по комбинации 2.4
                For l = 0 To myGlobalData.vNumPozicIgrok27 - 1      'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.7
                    IgrokPos27 = myGlobalData.vPozicIgrok27(l, 0)

                    ' The 2.7 row whose position equals the last qualifying 2.4 position is
                    ' excluded. A 2.7 row equal to an earlier qualifying 2.4 position is still
                    ' processed.
                    If (IgrokPos27 <> myGlobalData.vPos2_1) Then
                        If (IgrokPos27 = IgrokPos15 Or IgrokPos27 = IgrokCoordY15 Or IgrokPos27 = IgrokCoordY_fW) = True Then
                            ' Six inequalities require 1.5 columns 3, 4 and 5 to share no value
                            ' with 2.7 columns 3 and 4.
                            If (myGlobalData.vPozicIgrok15(i, 3) <> myGlobalData.vPozicIgrok27(l, 3) And myGlobalData.vPozicIgrok15(i, 3) <> myGlobalData.vPozicIgrok27(l, 4) And _
                                myGlobalData.vPozicIgrok15(i, 4) <> myGlobalData.vPozicIgrok27(l, 3) And myGlobalData.vPozicIgrok15(i, 4) <> myGlobalData.vPozicIgrok27(l, 4) And _
                                myGlobalData.vPozicIgrok15(i, 5) <> myGlobalData.vPozicIgrok27(l, 3) And myGlobalData.vPozicIgrok15(i, 5) <> myGlobalData.vPozicIgrok27(l, 4)) = True Then
                                'Статистика того сколько возможных вариантов повыявилось
                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                'Присваиваем два протогонца
                                IgrokCoordY27 = myGlobalData.vPozicIgrok27(l, 1)     'Координата Y протогонца1
                                IgrokKodPos27 = myGlobalData.vPozicIgrok27(l, 2)     'Координата Y протогонца2
                                ' This is a cross-check: column 2 is reported when fAdvantage_loss
                                ' returns False for column 1, and column 1 is reported when it
                                ' returns False for column 2. Example: with columns 1 and 2
                                ' holding 7 and 9, if 7 passes and 9 fails, only 9 is reported.
                                If myGlobalData.f2.fAdvantage_loss(IgrokCoordY27) = False Then Call fMass3_Mass26(IgrokKodPos27, -1, 5, 2, -1, -1, -1, -1)
                                If myGlobalData.f2.fAdvantage_loss(IgrokKodPos27) = False Then Call fMass3_Mass26(IgrokCoordY27, -1, 5, 2, -1, -1, -1, -1)
                            End If
                        End If
                    End If
                Next l
            End If
        Next i

        'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 1.5
        'Цикл по количеству позиций Противника №1.5
        For k = 0 To myGlobalData.vNumPozicProtivnik15 - 1
            ' The Protivnik pass uses fAdvantage_prize in the 2.4 check and fAdvantage_prize_4Z in
            ' the 2.7 cross-check, each requiring False, with side code 1.
            ProtivnikPos15 = myGlobalData.vPozicProtivnik15(k, 0)     'Позиция протогонца
            ProtivnikCoordY15 = myGlobalData.vPozicProtivnik15(k, 1)     'Координата Y протогонца
            ProtivnikCoordY_fW = myGlobalData.vPozicProtivnik15(k, 2)     'Координата Y
            myGlobalData.vCountS = 0
            myGlobalData.vPos2_1 = -1

            For l = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                ProtivnikPos24 = myGlobalData.vPozicProtivnik24(l, 0)     'Позиция протогонца Противник из комбинации 2.4
                If (ProtivnikPos24 = ProtivnikPos15 Or ProtivnikPos24 = ProtivnikCoordY15 Or ProtivnikPos24 = ProtivnikCoordY_fW) = True Then
                    ProtivnikCoordY24 = myGlobalData.vPozicProtivnik24(l, 4)     'Координата Y(номер)
                    ProtivnikColor24 = myGlobalData.vPozicProtivnik24(l, 5)     'Цвет позиции
                    ProtivnikCC3 = myGlobalData.vPozicProtivnik24(l, 2)     'Координата3
                    ProtivnikColor24_1 = myGlobalData.vPozicProtivnik24(l, 1)     'Координата Y поля номер(интервал), в котором находится протогонец
                    ' Same structure as the Igrok condition: four 2.4 values checked with column 2
                    ' as the second argument, plus the two column-3 inequalities.
                    If (myGlobalData.f2.fAdvantage_prize(ProtivnikCoordY24, ProtivnikCC3, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikColor24, ProtivnikCC3, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikPos24, ProtivnikCC3, -1, 0) = False And myGlobalData.f2.fAdvantage_prize(ProtivnikColor24_1, ProtivnikCC3, -1, 0) = False And _
                        myGlobalData.vPozicProtivnik15(k, 3) <> myGlobalData.vPozicProtivnik24(l, 2) And myGlobalData.vPozicProtivnik15(k, 3) <> myGlobalData.vPozicProtivnik24(l, 3)) = True Then
                        myGlobalData.vCountS = myGlobalData.vCountS + 1     'Статистика того сколько возможных вариантов повыявилось
                        myGlobalData.vPos2_1 = ProtivnikPos24
                    End If
                End If
            Next l
            ' The empty Then branch means a zero count skips the 2.7 scan, as the Igrok guard
            ' does.
            If myGlobalData.vCountS = 0 Then
            Else
                'Вытаскиваем позиции протогонцев и координаты позиций для Комбинации 2.7
                For j = 0 To myGlobalData.vNumPozicProtivnik27 - 1
                    ProtivnikPos27 = myGlobalData.vPozicProtivnik27(j, 0)

                    ' The position of the last qualifying 2.4 row is excluded here, as on the
                    ' Igrok side.
                    If (ProtivnikPos27 <> myGlobalData.vPos2_1) Then
                        If (ProtivnikPos27 = ProtivnikPos15 Or ProtivnikPos27 = ProtivnikCoordY15 Or ProtivnikPos27 = ProtivnikCoordY_fW) = True Then
                            If (myGlobalData.vPozicProtivnik15(k, 3) <> myGlobalData.vPozicProtivnik27(j, 3) And myGlobalData.vPozicProtivnik15(k, 3) <> myGlobalData.vPozicProtivnik27(j, 4) And _
                                myGlobalData.vPozicProtivnik15(k, 4) <> myGlobalData.vPozicProtivnik27(j, 3) And myGlobalData.vPozicProtivnik15(k, 4) <> myGlobalData.vPozicProtivnik27(j, 4) And _
                                myGlobalData.vPozicProtivnik15(k, 5) <> myGlobalData.vPozicProtivnik27(j, 3) And myGlobalData.vPozicProtivnik15(k, 5) <> myGlobalData.vPozicProtivnik27(j, 4)) = True Then
                                myGlobalData.vCountS = myGlobalData.vCountS + 1
                                ProtivnikCoordY27 = myGlobalData.vPozicProtivnik27(j, 1)     'Координата Y протогонца1
                                ProtivnikKodPos27 = myGlobalData.vPozicProtivnik27(j, 2)     'Координата Y протогонца2
                                ' This is the same independent cross-check as on the Igrok side,
                                ' so both, one or neither of the two values may be reported.
                                If myGlobalData.f2.fAdvantage_prize_4Z(ProtivnikCoordY27) = False Then Call fMass3_Mass26(ProtivnikKodPos27, -1, 5, 1, -1, -1, -1, -1)
                                If myGlobalData.f2.fAdvantage_prize_4Z(ProtivnikKodPos27) = False Then Call fMass3_Mass26(ProtivnikCoordY27, -1, 5, 1, -1, -1, -1, -1)
                            End If
                        End If
                    End If
                Next j
            End If
        Next k

    End Sub

End Class
