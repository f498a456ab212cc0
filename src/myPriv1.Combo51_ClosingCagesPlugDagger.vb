' Scans shared position tables for the player and the opponent, either to pick one coordinate as
' the next move or to collect coordinates into the 52 and 55 lists. fProtection_4_FineTuning_3 and
' fCombo51 search nested joins of the 15, 20, 24, 26 and 30 tables, where rows are linked by equal
' column values. On the first match they write vPozicIgrok, set vFlag3 to 1 and return.
' fClosingCagesPlugDagger and its CentreCrossedPlug2Zero variant do not stop early: they append
' every qualifying coordinate through fIf23_55 and fIf23_52, which bound the lists by BLOCK_SIZE5
' and BLOCK_SIZE. The tables and their counters are only read here, so they must be filled before
' these methods run, and no counter is reset here, so repeated calls keep adding entries.
Imports s0001.myGlobalData


Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a player 26-row whose column 2 lies between 14 and 1 and joins it by column 0 to
    ''' player 24-rows. A 24-row qualifies when it passes the exclusion test, passes three
    ''' fNotToLoseAdvantage checks, and has a key found in any of columns 0 to 3 of an opponent
    ''' 30-row. That key becomes vPozicIgrok and vFlag3 becomes 1. If no row qualifies, nothing is
    ''' written and both fields keep their earlier values.
    ''' </summary>
    Private Sub fProtection_4_FineTuning_3()
        'Игроки 15,2 и потеря преимущества соперников20,2,3,4 = нет фигуры = 15,2
        Dim i15 As Integer = 14
        Do
            For number16 As Integer = 0 To vNumPozicIgrok26 - 1
                If vPozicIgrok26(number16, 2) = i15 Then
                    ' v1 is not changed inside these loops, so when it is not 1, 2, 4, 12 or 13
                    ' every row is skipped and the method ends with no result.
                    Select Case v1
                        Case 1, 2, 4, 12, 13
                            If vPozicIgrok26(number16, 2) = 8 Then
                                v1 = v1
                            End If
                            ' k16 is the join key: only 24-rows whose column 0 equals it are
                            ' examined below.
                            Dim k16 As Integer = vPozicIgrok26(number16, 0)
                            Dim p16 As Integer = vPozicIgrok26(number16, 3)
                            For number24 As Integer = 0 To vNumPozicIgrok24 - 1
                                Dim k24 As Integer = vPozicIgrok24(number24, 0)
                                ' The test below is three alternatives joined by Or, since And
                                ' binds tighter than Or in VB. Ordinary 26-rows reject a 24-row
                                ' whose column 2 or 3 equals the 26-row's column 6. Rows of type 4
                                ' or 13 compare against column 3 instead. Rows of type C_F4 or
                                ' C_F5 must differ from columns 3, 4 and 5. Example: a type-4
                                ' 26-row with column 3 = 50 rejects any 24-row holding 50 in
                                ' column 2 or 3.
                                If k24 = k16 Then
                                    'не обр.игрок24 теряет на вертикали и диаг и линии давно занятые чужие фигуры не включ. пересечен
                                    If vPozicIgrok26(number16, 2) <> 4 And vPozicIgrok26(number16, 2) <> 13 And
                                        vPozicIgrok26(number16, 2) <> C_F4 And vPozicIgrok26(number16, 2) <> C_F5 And
                                        vPozicIgrok24(number24, 2) <> vPozicIgrok26(number16, 6) And
                                        vPozicIgrok24(number24, 3) <> vPozicIgrok26(number16, 6) _
                                            Or (vPozicIgrok26(number16, 2) = 4 Or vPozicIgrok26(number16, 2) = 13) And
                                                vPozicIgrok24(number24, 2) <> vPozicIgrok26(number16, 3) And
                                                vPozicIgrok24(number24, 3) <> vPozicIgrok26(number16, 3) _
                                            Or (vPozicIgrok26(number16, 2) = C_F4 Or vPozicIgrok26(number16, 2) = C_F5) And
                                                vPozicIgrok24(number24, 2) <> vPozicIgrok26(number16, 5) And
                                                vPozicIgrok24(number24, 3) <> vPozicIgrok26(number16, 5) And
                                                vPozicIgrok24(number24, 2) <> vPozicIgrok26(number16, 4) And
                                                vPozicIgrok24(number24, 3) <> vPozicIgrok26(number16, 4) And
                                                vPozicIgrok24(number24, 2) <> vPozicIgrok26(number16, 3) And
                                                vPozicIgrok24(number24, 3) <> vPozicIgrok26(number16, 3) Then
                                        ' Columns 1, 4 and 5 of the 24-row are each checked
                                        ' against its column 2 by fNotToLoseAdvantage with -1 and
                                        ' 1. All three must pass, so one failing coordinate
                                        ' discards the whole row.
                                        Dim i22 As Integer = vPozicIgrok24(number24, 1)
                                        Dim i23 As Integer = vPozicIgrok24(number24, 4)
                                        Dim i24 As Integer = vPozicIgrok24(number24, 5)
                                        Dim k15 As Integer = vPozicIgrok24(number24, 2)
                                        Dim p15 As Integer = vPozicIgrok24(number24, 3)
                                        '15 не теряет на вертикали
                                        If f2.fNotToLoseAdvantage(i22, k15, -1, 1) And f2.fNotToLoseAdvantage(i23, k15, -1, 1) And
                                            f2.fNotToLoseAdvantage(i24, k15, -1, 1) Then
                                            ' The 24-row key is compared against every opponent
                                            ' 30-row. A match on any one of the first four columns
                                            ' is enough.
                                            For number30 As Integer = 0 To vNumPozicProtivnik30 - 1
                                                'Проверка потеря преимущ-ва соперников
                                                Dim k20 As Integer = vPozicProtivnik30(number30, 0)
                                                Dim p17 As Integer = vPozicProtivnik30(number30, 1)
                                                Dim p22 As Integer = vPozicProtivnik30(number30, 2)
                                                Dim p24 As Integer = vPozicProtivnik30(number30, 3)
                                                Select Case k24
                                                    Case k20, p17, p22, p24
                                                        ' The first matching key becomes the move and the
                                                        ' method leaves at once. Later rows and lower
                                                        ' column-2 values are never tried, so at most one
                                                        ' move comes out of a call.
                                                        vPozicIgrok = k24
                                                        vFlag3 = 1
                                                        Exit Sub
                                                End Select
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                    End Select

                End If
            Next
            i15 = i15 - 1
        Loop While i15 >= 1
    End Sub

    ''' <summary>
    ''' n selects the pass. With n = 2 the player tables are tested with fAdvantage_loss; with n = 1
    ''' the opponent tables are tested with fAdvantage_prize_4Z. Any other n does nothing, and each
    ''' pass also needs its own side string to be "0". Both passes chain three 15-rows (A, B, C) and
    ''' one 20-row. On success both write the 20-row's column 0 to vPozicIgrok and set vFlag3 to 1.
    ''' </summary>
    Private Sub fCombo51(n As Integer)
        'Игроки 15,2 и 20,2,3,4 = Соперники 15,2 и потеря преимущества соперников.Свободные места на их линиях и верт.под 20ми.
        Dim k22, k23, k24, k25, pol, pol23, pol24 As Integer
        ' pol, declared above, is reused. It first holds column 1 of a 20-row and is later
        ' overwritten with a coordinate of row A. This causes no clash, because its first value
        ' has already been tested by then.
        Dim h As Integer
        Dim p As Integer
        ' spis2 and spis5 record whether one of the ordered tests has already chosen values, so
        ' that only the first test that matches sets p, or h and pol.
        Dim spis2 As Integer
        Dim spis5 As Integer
        'Игроки 15,2 и 20,2,3,4 = Частота срабатывания очень низкая
        If n = 2 And Igrok = "0" Then
            ' Row A supplies columns 1 and 2 (p15, i15), later matched against row C. Its columns
            ' 6 and 7 must both be unflagged by fAdvantage_loss.
            For number15 As Integer = 0 To vNumPozicIgrok15 - 1
                Dim k15 As Integer = vPozicIgrok15(number15, 0)
                Dim p15 As Integer = vPozicIgrok15(number15, 1)
                Dim i15 As Integer = vPozicIgrok15(number15, 2)
                Dim pol15 As Integer = vPozicIgrok15(number15, 6)
                Dim pol16 As Integer = vPozicIgrok15(number15, 7)
                Dim s15 As Integer = vPozicIgrok15(number15, 3)
                'Полученное преимущ-во у 15,2 не теряется игроком20,2,3,4,37,39,47,49 на вертик,диаг,линии (не вкл пересеч пол)
                If Not f2.fAdvantage_loss(pol15) And Not f2.fAdvantage_loss(pol16) Then
                    For number15_2 As Integer = 0 To vNumPozicIgrok15 - 1
                        Dim s2 As Integer = vPozicIgrok15(number15_2, 0)
                        ' Row B shares column 0 with row A. A itself also matches here, but the
                        ' column-3 test below drops it, along with any other row whose column 3
                        ' equals A's.
                        If s2 = k15 Then
                            Dim k15_2 As Integer = vPozicIgrok15(number15_2, 0)
                            Dim p15_2 As Integer = vPozicIgrok15(number15_2, 1)
                            Dim i15_2 As Integer = vPozicIgrok15(number15_2, 2)
                            Dim pol15_2 As Integer = vPozicIgrok15(number15_2, 6)
                            Dim pol16_2 As Integer = vPozicIgrok15(number15_2, 7)
                            Dim s15_2 As Integer = vPozicIgrok15(number15_2, 3)
                            If s15_2 <> s15 And Not f2.fAdvantage_loss(pol15_2) And
                                Not f2.fAdvantage_loss(pol16_2) Then
                                For number20 As Integer = 0 To vNumPozicIgrok20 - 1
                                    'потеря преимущ-ва соперниками20,2,3,4 = он свободен и не имеет преим-ва  
                                    Dim s20 As Integer = vPozicIgrok20(number20, 0)
                                    ' A 20-row is used only when its column 0 equals B's column 1
                                    ' or column 2. Its own column 1 must then pass
                                    ' fAdvantage_loss.
                                    If (s20 = p15_2) Or (s20 = i15_2) Then
                                        pol = vPozicIgrok20(number20, 1)
                                        If Not f2.fAdvantage_loss(pol) Then
                                            'Вычисляется 3я поличная координата полобразующие 15,2 и 20,2,3,4
                                            spis2 = 0
                                            ' p becomes whichever of B's two coordinates s20 did
                                            ' not match. Example: B column 1 = 20, column 2 = 30
                                            ' and s20 = 30 make the first test fail, so p = 20. If
                                            ' both columns hold the same value, the first branch
                                            ' wins. s20 always equals one of them here, so spis2
                                            ' always ends at 1.
                                            If spis2 = 0 Then
                                                If s20 = p15_2 Then
                                                    p = i15_2
                                                    spis2 = 1
                                                End If
                                            End If
                                            If spis2 = 0 Then
                                                If s20 = i15_2 Then
                                                    p = p15_2
                                                    spis2 = 1
                                                End If
                                            End If
                                            If spis2 = 1 Then
                                                If Not f2.fAdvantage_loss(p) Then
                                                    For number15_3 As Integer = 0 To vNumPozicIgrok15 - 1
                                                        'если в свободном месте между k15 и k15_2 стоит враж фиг(кроме пересечения) ,или друж 
                                                        'не теряет свое преимущ-во из-за них то обр преимущ у k15 и k15_2 ... 
                                                        Dim s30 As Integer = vPozicIgrok15(number15_3, 0)
                                                        ' Row C is a 15-row keyed by s20. Its column 3 must
                                                        ' differ from both A's and B's, and its columns 6
                                                        ' and 7 must pass fAdvantage_loss.
                                                        If s30 = s20 Then
                                                            k22 = vPozicIgrok15(number15_3, 0)
                                                            k23 = vPozicIgrok15(number15_3, 1)
                                                            k24 = vPozicIgrok15(number15_3, 2)
                                                            k25 = vPozicIgrok15(number15_3, 6)
                                                            pol23 = vPozicIgrok15(number15_3, 7)
                                                            pol24 = vPozicIgrok15(number15_3, 3)
                                                            If pol24 <> s15_2 And pol24 <> s15 And Not f2.fAdvantage_loss(k25) And
                                                                Not f2.fAdvantage_loss(pol23) Then
                                                                ' The four tests below run in a fixed order and find
                                                                ' which of C's columns 1 or 2 equals one of A's. h
                                                                ' takes C's other coordinate and pol takes A's other
                                                                ' coordinate. Example: C = (30, 40, 50) and A
                                                                ' columns 1, 2 = 40, 60 make the first test hit,
                                                                ' giving h = 50 and pol = 60. If C shares no
                                                                ' coordinate with A, spis5 stays 0 and C is skipped.
                                                                spis5 = 0
                                                                If spis5 = 0 Then
                                                                    If k23 = p15 Then
                                                                        h = k24
                                                                        pol = i15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 0 Then
                                                                    If k23 = i15 Then
                                                                        h = k24
                                                                        pol = p15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 0 Then
                                                                    If k24 = p15 Then
                                                                        h = k23
                                                                        pol = i15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 0 Then
                                                                    If k24 = i15 Then
                                                                        h = k23
                                                                        pol = p15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 1 Then
                                                                    'k22 не теряет обр преимущества из-за k23 , k24 , k25 игрока20 и свобод.место.
                                                                    If Not f2.fAdvantage_loss(h) And Not f2.fAdvantage_loss(pol) Then
                                                                        ' Both leftover coordinates have passed
                                                                        ' fAdvantage_loss. s20 is the coordinate shared by B
                                                                        ' and C, and it is returned as the move.
                                                                        vPozicIgrok = s20
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next

                End If
            Next

        End If
        'Соперники15,2 и 20,2,3,4 = Очень высокая очевидная угроза
        If n = 1 And Protivnik = "0" Then
            ' This pass follows the same chain as the player pass, using the opponent tables and
            ' fAdvantage_prize_4Z instead of fAdvantage_loss. Its result still goes to
            ' vPozicIgrok.
            For number15 As Integer = 0 To vNumPozicProtivnik15 - 1
                'След. пол.переменная полоб.преимущ-ву соперника над игроком
                Dim k15 As Integer = vPozicProtivnik15(number15, 0)
                Dim p15 As Integer = vPozicProtivnik15(number15, 1)
                Dim i15 As Integer = vPozicProtivnik15(number15, 2)
                Dim pol15 As Integer = vPozicProtivnik15(number15, 6)
                Dim pol16 As Integer = vPozicProtivnik15(number15, 7)
                Dim s15 As Integer = vPozicProtivnik15(number15, 3)
                'По полю преимущ-ва нет прозрачности через гол.prize-4Z; пересечен.поле может быть гол prize
                If Not f2.fAdvantage_prize_4Z(pol15) And Not f2.fAdvantage_prize_4Z(pol16) Then
                    For number15_2 As Integer = 0 To vNumPozicProtivnik15 - 1
                        Dim s2 As Integer = vPozicProtivnik15(number15_2, 0)
                        ' As in the player pass, row A matches its own key here and is dropped by
                        ' the column-3 test below.
                        If s2 = k15 Then
                            Dim k15_2 As Integer = vPozicProtivnik15(number15_2, 0)
                            Dim p15_2 As Integer = vPozicProtivnik15(number15_2, 1)
                            Dim i15_2 As Integer = vPozicProtivnik15(number15_2, 2)
                            Dim pol15_2 As Integer = vPozicProtivnik15(number15_2, 6)
                            Dim pol16_2 As Integer = vPozicProtivnik15(number15_2, 7)
                            Dim s15_2 As Integer = vPozicProtivnik15(number15_2, 3)
                            'Непересекат_пол. пол.преимущ-ву не теряются не прозрачными друг через друга s15, s15_2
                            'не в одной вертикали,диагонали,линии
                            If s15_2 <> s15 And Not f2.fAdvantage_prize_4Z(pol15_2) And
                                Not f2.fAdvantage_prize_4Z(pol16_2) Then
                                For number20 As Integer = 0 To vNumPozicProtivnik20 - 1
                                    'потеря полобвраж фиг20 сущ-го преимущ-ва  
                                    Dim s20 As Integer = vPozicProtivnik20(number20, 0)
                                    ' Only 20-rows keyed by B's column 1 or column 2 are used. pol
                                    ' briefly holds the 20-row's column 1 until the h and pol
                                    ' choice below overwrites it.
                                    If (s20 = p15_2) Or (s20 = i15_2) Then
                                        pol = vPozicProtivnik20(number20, 1)
                                        'Полобвраж фиг20 не теряется полобразованием s15.s15_2 преимуществом 
                                        If Not f2.fAdvantage_prize_4Z(pol) Then
                                            'Вычисляется 3я полобразующая s15,s15_2 фиг20 
                                            spis2 = 0
                                            ' Same choice of p as in the player pass: B's
                                            ' coordinate that s20 did not match. Since s20 equals
                                            ' one of them, spis2 always becomes 1.
                                            If spis2 = 0 Then
                                                If s20 = p15_2 Then
                                                    p = i15_2
                                                    spis2 = 1
                                                End If
                                            End If
                                            If spis2 = 0 Then
                                                If s20 = i15_2 Then
                                                    p = p15_2
                                                    spis2 = 1
                                                End If
                                            End If
                                            If spis2 = 1 Then
                                                'Между s15 и s15_2 нет врага,от которого они теряют преимущ-во на 3й полоб-й фиг20
                                                If Not f2.fAdvantage_prize_4Z(p) Then
                                                    For number15_3 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                        'если В свободном поле между s15 и s15_2 стоит свой s30(кроме пересеч) не теряя преимущества  
                                                        'и.к. полоб.преимущ-ва обр у s15 и s15_2 ,а s30 если не поставлен,то будет трямя полоб-ми с ними
                                                        Dim s30 As Integer = vPozicProtivnik15(number15_3, 0)
                                                        ' Row C is the opponent 15-row keyed by s20. Its
                                                        ' column 3 must differ from A's and B's, and columns
                                                        ' 6 and 7 must pass fAdvantage_prize_4Z.
                                                        If s30 = s20 Then
                                                            k22 = vPozicProtivnik15(number15_3, 0)
                                                            k23 = vPozicProtivnik15(number15_3, 1)
                                                            k24 = vPozicProtivnik15(number15_3, 2)
                                                            k25 = vPozicProtivnik15(number15_3, 6)
                                                            pol23 = vPozicProtivnik15(number15_3, 7)
                                                            pol24 = vPozicProtivnik15(number15_3, 3)
                                                            If pol24 <> s15_2 And pol24 <> s15 And Not f2.fAdvantage_prize_4Z(k25) And
                                                                Not f2.fAdvantage_prize_4Z(pol23) Then
                                                                ' The same priority order as in the player pass
                                                                ' picks h from C and pol from A. When C shares no
                                                                ' coordinate with A, spis5 stays 0 and nothing is
                                                                ' returned for this C.
                                                                spis5 = 0
                                                                'Вычисляется полобивает s15 s15_2 из-за которой теряют преимущ-во свободную b s30
                                                                If spis5 = 0 Then
                                                                    If k23 = p15 Then
                                                                        h = k24
                                                                        pol = i15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 0 Then
                                                                    If k23 = i15 Then
                                                                        h = k24
                                                                        pol = p15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 0 Then
                                                                    If k24 = p15 Then
                                                                        h = k23
                                                                        pol = i15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 0 Then
                                                                    If k24 = i15 Then
                                                                        h = k23
                                                                        pol = p15
                                                                        spis5 = 1
                                                                    End If
                                                                End If
                                                                If spis5 = 1 Then
                                                                    'Т.пересечений s30 нет прозрачного друг через друга h и pol
                                                                    'h не выбывает без пересечений обр.преим-la,не бывает больше 2х за 1го хода
                                                                    'pol на пересечении не прозаначен для h,не допуст 3 прямой поблин.фиг20
                                                                    If Not f2.fAdvantage_prize_4Z(h) And Not f2.fAdvantage_prize_4Z(pol) Then
                                                                        ' The first success ends the method, so a call with
                                                                        ' n = 1 returns at most one coordinate. It returns
                                                                        ' none when every chain fails.
                                                                        vPozicIgrok = s20
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next

                End If
            Next

        End If

    End Sub
    '86 0.02
    Private Sub fClosingCagesPlugDagger()
        ' When Igrok is "0", each opponent 24-row with column 6 = 0 is joined by column 0 to
        ' opponent 15-rows whose column 8 is 0. Columns 1 and 2 of each such 15-row go to the
        ' opponent 55 list. When Protivnik is "0", the same is done with player tables into the
        ' player 55 list. Both branches can run in one call. Nothing filters duplicates, so a
        ' coordinate reached through several rows is appended several times.
        Dim k17, p, i, p1, k15, p15, i15, pol151, pol152 As Integer
        Dim pol3, pol4, xp1 As Integer
        'Игрок24 = Соперник24 varahantSq
        If Igrok = "0" Then

            For number24 As Integer = 0 To vNumPozicProtivnik24 - 1
                p = vPozicProtivnik24(number24, 1)
                k17 = vPozicProtivnik24(number24, 4)
                p1 = vPozicProtivnik24(number24, 5)
                k15 = vPozicProtivnik24(number24, 2)
                p15 = vPozicProtivnik24(number24, 3)
                i15 = vPozicProtivnik24(number24, 0)
                pol151 = vPozicProtivnik24(number24, 6)
                pol152 = vPozicProtivnik24(number24, 7)
                xp1 = vPozicProtivnik24(number24, 8)
                For number15 As Integer = 0 To vNumPozicProtivnik15 - 1
                    Dim k16 As Integer = vPozicProtivnik15(number15, 0)
                    If k16 = i15 Then
                        Dim k162 As Integer = vPozicProtivnik15(number15, 0)
                        Dim p2 As Integer = vPozicProtivnik15(number15, 1)
                        Dim i2 As Integer = vPozicProtivnik15(number15, 2)
                        Dim pol31 As Integer = vPozicProtivnik15(number15, 6)
                        Dim pol41 As Integer = vPozicProtivnik15(number15, 7)
                        Dim xp11 As Integer = vPozicProtivnik15(number15, 3)
                        Dim pol3Log = vPozicProtivnik15(number15, 8)
                        Dim pol4Log = vPozicProtivnik15(number15, 4)
                        Dim pol4Log2 = vPozicProtivnik15(number15, 5)
                        ' pol151 comes from the 24-row and pol3Log from the 15-row, and both must
                        ' be 0. Example: 24-row column 6 = 0 and 15-row column 8 = 0 add two
                        ' entries, one for column 1 and one for column 2. A nonzero 24-row value
                        ' blocks every 15-row joined to it.
                        If pol151 = 0 And pol3Log = 0 Then
                            ' n = 1 routes both coordinates into vPozicProtivnik55.
                            fIf23_55(p2, 1)
                            fIf23_55(i2, 1)
                        End If
                    End If

                Next
            Next

        End If
        'Cоперник24 = Игрок24 clsPlug
        If Protivnik = "0" Then

            ' Mirror of the block above, reading the player 24 and 15 tables.
            For number24 As Integer = 0 To vNumPozicIgrok24 - 1
                p = vPozicIgrok24(number24, 1)
                k17 = vPozicIgrok24(number24, 4)
                p1 = vPozicIgrok24(number24, 5)
                k15 = vPozicIgrok24(number24, 2)
                p15 = vPozicIgrok24(number24, 3)
                i15 = vPozicIgrok24(number24, 0)
                pol151 = vPozicIgrok24(number24, 6)
                pol152 = vPozicIgrok24(number24, 7)
                xp1 = vPozicIgrok24(number24, 8)
                For number15 As Integer = 0 To vNumPozicIgrok15 - 1
                    Dim k16 As Integer = vPozicIgrok15(number15, 0)
                    If k16 = i15 Then
                        Dim k162 As Integer = vPozicIgrok15(number15, 0)
                        Dim p2 As Integer = vPozicIgrok15(number15, 1)
                        Dim i2 As Integer = vPozicIgrok15(number15, 2)
                        Dim pol31 As Integer = vPozicIgrok15(number15, 6)
                        Dim pol41 As Integer = vPozicIgrok15(number15, 7)
                        Dim xp11 As Integer = vPozicIgrok15(number15, 3)
                        Dim pol3Log = vPozicIgrok15(number15, 8)
                        Dim pol4Log = vPozicIgrok15(number15, 4)
                        Dim pol4Log2 = vPozicIgrok15(number15, 5)
                        If pol151 = 0 And pol3Log = 0 Then
                            ' n = 2 routes both coordinates into vPozicIgrok55.
                            fIf23_55(p2, 2)
                            fIf23_55(i2, 2)
                        End If
                    End If

                Next
            Next

        End If
    End Sub


    '------------------------END Закрыть линии и диаг.для пересеченных фиг24
    'Центральные линии перекрестных фигур24 из 3х прозрачных фиг в центре.
    Private Sub fClosingCagesPlugDagger_CentreCrossedPlug2Zero()
        ' This method keeps the zero test of fClosingCagesPlugDagger and adds a cross-side join.
        ' For each qualifying 15-row it looks up the other side's 15-rows with the same column 0.
        ' Each one whose columns 6 and 7 pass that side's check yields triples: a coordinate of
        ' the first row plus the other row's columns 1 and 2. The Igrok "0" branch fills
        ' vPozicProtivnik52, and the Protivnik "0" branch fills vPozicIgrok52.
        Dim v17, vv17, p, p1, k15, p15, i15, pol151, pol152, pol3, pol4, xp1, pol153, pol154, xp2, pol3Log, pol4Log, pol4Log2 As Integer
        Dim p2, i2, p126, i15_2, pol31, pol41 As Integer
        'Игрок24 = Соперник24 varahantSq

        If Igrok = "0" Then
            For number24 As Integer = 0 To vNumPozicProtivnik24 - 1
                p = vPozicProtivnik24(number24, 1)
                v17 = vPozicProtivnik24(number24, 4)
                vv17 = vPozicProtivnik24(number24, 5)
                k15 = vPozicProtivnik24(number24, 2)
                p15 = vPozicProtivnik24(number24, 3)
                i15 = vPozicProtivnik24(number24, 0)
                pol151 = vPozicProtivnik24(number24, 6)
                pol152 = vPozicProtivnik24(number24, 7)
                xp1 = vPozicProtivnik24(number24, 8)
                For number15 As Integer = 0 To vNumPozicProtivnik15 - 1
                    Dim i16 As Integer = vPozicProtivnik15(number15, 0)
                    If i16 = i15 Then
                        Dim k16 As Integer = vPozicProtivnik15(number15, 0)
                        p2 = vPozicProtivnik15(number15, 1)
                        i2 = vPozicProtivnik15(number15, 2)
                        pol31 = vPozicProtivnik15(number15, 6)
                        pol41 = vPozicProtivnik15(number15, 7)
                        Dim xp11 As Integer = vPozicProtivnik15(number15, 3)
                        pol3Log = vPozicProtivnik15(number15, 8)
                        pol4Log = vPozicProtivnik15(number15, 4)
                        pol4Log2 = vPozicProtivnik15(number15, 5)
                        'proverka prozrachn zeroSq
                        If pol151 = 0 And pol3Log = 0 Then


                            ' The player 15 table is searched with the opponent key i15 and
                            ' checked with fAdvantage_loss. The other methods here use the same
                            ' pairing of that check with player tables.
                            For number152 As Integer = 0 To vNumPozicIgrok15 - 1
                                i15_2 = vPozicIgrok15(number152, 0)
                                If i15_2 = i15 Then
                                    Dim k15_2 As Integer = vPozicIgrok15(number152, 0)
                                    p126 = vPozicIgrok15(number152, 1)
                                    Dim xp126 As Integer = vPozicIgrok15(number152, 2)
                                    pol153 = vPozicIgrok15(number152, 6)
                                    pol154 = vPozicIgrok15(number152, 7)
                                    xp2 = vPozicIgrok15(number152, 3)
                                    'proverka prozrachn zeroSq
                                    If Not f2.fAdvantage_loss(pol153) And Not f2.fAdvantage_loss(pol154) Then
                                        ' Both coordinates of the opponent 15-row get an entry
                                        ' carrying the same player pair, so each matching player
                                        ' row adds two entries. Example: p2 = 11, i2 = 12 and
                                        ' player columns 1, 2 = 21, 22 give (11, 21, 22) and (12,
                                        ' 21, 22).
                                        fIf23_52(p2, 1, p126, xp126)
                                        fIf23_52(i2, 1, p126, xp126)
                                    End If
                                End If
                            Next

                        End If 'proverka prozrachn zeroSq
                    End If
                Next
            Next

        End If
        'Cоперник24 = Игрок24 clsPlug
        If Protivnik = "0" Then
            ' Mirror of the block above: player 24 and 15 tables give the key and coordinates.
            For number24 As Integer = 0 To vNumPozicIgrok24 - 1
                p = vPozicIgrok24(number24, 1)
                v17 = vPozicIgrok24(number24, 4)
                vv17 = vPozicIgrok24(number24, 5)
                k15 = vPozicIgrok24(number24, 2)
                p15 = vPozicIgrok24(number24, 3)
                i15 = vPozicIgrok24(number24, 0)
                pol151 = vPozicIgrok24(number24, 6)
                pol152 = vPozicIgrok24(number24, 7)
                xp1 = vPozicIgrok24(number24, 8)
                For number15 As Integer = 0 To vNumPozicIgrok15 - 1
                    Dim i16 As Integer = vPozicIgrok15(number15, 0)
                    If i16 = i15 Then
                        Dim k16 As Integer = vPozicIgrok15(number15, 0)
                        p2 = vPozicIgrok15(number15, 1)
                        i2 = vPozicIgrok15(number15, 2)
                        pol31 = vPozicIgrok15(number15, 6)
                        pol41 = vPozicIgrok15(number15, 7)
                        Dim xp11 As Integer = vPozicIgrok15(number15, 3)
                        pol3Log = vPozicIgrok15(number15, 8)
                        pol4Log = vPozicIgrok15(number15, 4)
                        pol4Log2 = vPozicIgrok15(number15, 5)
                        If pol151 = 0 And pol3Log = 0 Then
                            ' The opponent 15 table is searched with the player key and checked
                            ' with fAdvantage_prize_4Z.
                            For number152 As Integer = 0 To vNumPozicProtivnik15 - 1
                                i15_2 = vPozicProtivnik15(number152, 0)
                                If i15_2 = i15 Then
                                    Dim k15_2 As Integer = vPozicProtivnik15(number152, 0)
                                    p126 = vPozicProtivnik15(number152, 1)
                                    Dim xp126 As Integer = vPozicProtivnik15(number152, 2)
                                    pol153 = vPozicProtivnik15(number152, 6)
                                    pol154 = vPozicProtivnik15(number152, 7)
                                    xp2 = vPozicProtivnik15(number152, 3)
                                    'proverka prozrachn zeroSq
                                    If Not f2.fAdvantage_prize_4Z(pol153) And Not f2.fAdvantage_prize_4Z(pol154) Then
                                        ' n = 2 sends both triples to vPozicIgrok52.
                                        fIf23_52(p2, 2, p126, xp126)
                                        fIf23_52(i2, 2, p126, xp126)
                                    End If
                                End If
                            Next

                        End If 'proverka prozrachn zeroSq
                    End If
                Next
            Next

        End If
    End Sub
    ''' <summary>
    ''' Appends one triple (k1, k2, k3) to the 52 list chosen by n: 1 for the opponent, 2 for the
    ''' player. Any other n writes nothing. The counter points at the next free row and is raised
    ''' after the write.
    ''' </summary>
    Private Sub fIf23_52(ByVal k1 As Integer, ByVal n As Integer, ByVal k2 As Integer, ByVal k3 As Integer)
        ' Both counters are checked whatever n is, so once either list has passed BLOCK_SIZE, no
        ' further entries go into either list.
        If vNumPozicIgrok52 > BLOCK_SIZE Then Exit Sub
        If vNumPozicProtivnik52 > BLOCK_SIZE Then Exit Sub
        ' Row index vNumPozicProtivnik52 is written first, then the counter moves past it.
        If n = 1 Then
            vPozicProtivnik52(vNumPozicProtivnik52, 0) = k1
            vPozicProtivnik52(vNumPozicProtivnik52, 1) = k2
            vPozicProtivnik52(vNumPozicProtivnik52, 2) = k3
            vNumPozicProtivnik52 = vNumPozicProtivnik52 + 1
        End If
        If n = 2 Then
            vPozicIgrok52(vNumPozicIgrok52, 0) = k1
            vPozicIgrok52(vNumPozicIgrok52, 1) = k2
            vPozicIgrok52(vNumPozicIgrok52, 2) = k3
            vNumPozicIgrok52 = vNumPozicIgrok52 + 1
        End If
    End Sub

    ''' <summary>
    ''' Single-column counterpart of fIf23_52 for the 55 lists, with n chosen the same way and a
    ''' bound of BLOCK_SIZE5.
    ''' </summary>
    Private Sub fIf23_55(ByVal k1 As Integer, ByVal n As Integer)
        ' As in fIf23_52, either list being past its bound stops appends to both.
        If vNumPozicIgrok55 > BLOCK_SIZE5 Then Exit Sub
        If vNumPozicProtivnik55 > BLOCK_SIZE5 Then Exit Sub
        If n = 1 Then
            If k1 = 168 Then v1 = v1
            vPozicProtivnik55(vNumPozicProtivnik55) = k1
            vNumPozicProtivnik55 = vNumPozicProtivnik55 + 1
        End If
        ' n = 2 appends to the player list, and the counter again points past the last written
        ' slot.
        If n = 2 Then
            vPozicIgrok55(vNumPozicIgrok55) = k1
            vNumPozicIgrok55 = vNumPozicIgrok55 + 1

        End If

    End Sub

End Class
