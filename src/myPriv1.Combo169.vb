Partial Public Class myPriv1
    ''' <summary>
    ''' Searches linked position tables for a chain of rows in which every tested cell passes a
    ''' per-cell check. On the first complete chain that also passes the final test, it stores the
    ''' chain's starting quad position in vPozicIgrok, sets vFlag3 to 1 and leaves. n = 2 searches
    ''' the vPozicIgrok* tables with f2.fAdvantage_loss, and n = 1 searches the vPozicProtivnik*
    ''' tables with f2.fAdvantage_prize_4Z. Any other n does nothing. When no chain qualifies,
    ''' neither vPozicIgrok nor vFlag3 is written, so both keep whatever values they held before the
    ''' call.
    ''' </summary>
    Private Sub fCombo169(ByVal n As Integer)
        Dim posFlag As Integer, partnerFlag As Integer, flag30 As Integer
        ' These locals carry values from outer loops into inner ones: quadCell* and quadPos from
        ' the outermost row, z14Cell* from the matched 12-table row, z12Cell* and z12Pos from the
        ' second 24-table pass, z15Cell* from the 15 table and z24Cell* from the innermost pass.
        ' The cell variables are not reset between candidates. On every path that reaches a read,
        ' each one is assigned first.
        Dim quadCell1 As Integer, curPos As Integer, other1 As Integer, partner As Integer, z30a As Integer, z14Pos As Integer, z12Cell1 As Integer, z15Pos As Integer, z24Cell1 As Integer, _
           quadCell4 As Integer, _
           other2 As Integer, z30b As Integer, z14Cell1 As Integer, z12Cell4 As Integer, z15Cell1 As Integer, _
           z24Cell4 As Integer, quadCell5 As Integer, z14Cell2 As Integer, z12Cell5 As Integer, _
           z15Cell2 As Integer, z24Cell5 As Integer, quadCell2 As Integer, z14Cell3 As Integer, z12Cell2 As Integer, z15Cell6 As Integer, z24Cell2 As Integer, quadCell3 As Integer, z14Cell4 As Integer, _
           z12Cell3 As Integer, z15Cell7 As Integer, z24Cell3 As Integer, quadPos As Integer, z14Cell5 As Integer, _
           z12Pos As Integer, z15Cell3 As Integer, z24Pos As Integer

        ' In every table used here, column 0 holds the row's position and the later columns hold
        ' its cells. An inner row is linked to an outer one only when its column 0 equals a value
        ' taken from the outer row, which is what each Select Case on curPos checks.
        If n = 2 Then
            ' Each row of vPozicIgrok24 is tried in index order as the starting quad, so the
            ' earliest row that completes a chain wins. A count of 0 skips the body and the branch
            ' ends with no result.
            For iQuad As Integer = 0 To vNumPozicIgrok24 - 1
                quadCell1 = vPozicIgrok24(iQuad, 1) : quadCell4 = vPozicIgrok24(iQuad, 4) : quadCell5 = vPozicIgrok24(iQuad, 5)      ' условия на каре
                quadCell2 = vPozicIgrok24(iQuad, 2) : quadCell3 = vPozicIgrok24(iQuad, 3) : quadPos = vPozicIgrok24(iQuad, 0)
                ' Quad cells 1, 4 and 5 must all return False from fAdvantage_loss. Cells 2 and 3
                ' are not tested; they are kept as a pair that later rows must not repeat. VB's
                ' And does not short-circuit, so all three calls run even after one returns True.
                If f2.fAdvantage_loss(quadCell1) = False And f2.fAdvantage_loss(quadCell4) = False And _
                              f2.fAdvantage_loss(quadCell5) = False Then        ' есть защищенное каре
                    ' Every vPozicIgrok12 row whose column 0 equals quadPos starts its own deeper
                    ' search. A quad with no such row is abandoned and the next quad is tried.
                    For i14 As Integer = 0 To vNumPozicIgrok12 - 1
                        curPos = vPozicIgrok12(i14, 0)
                        Select Case curPos
                            Case quadPos       ' выбираем 14з
                                z14Pos = vPozicIgrok12(i14, 0) : z14Cell1 = vPozicIgrok12(i14, 1) : z14Cell2 = vPozicIgrok12(i14, 2)
                                z14Cell3 = vPozicIgrok12(i14, 3) : z14Cell4 = vPozicIgrok12(i14, 4) : z14Cell5 = vPozicIgrok12(i14, 5)
                                ' Only cells 4 and 5 of the z14 row are tested here. Cells 1 to 3
                                ' are positions that the next loop looks up as rows of
                                ' vPozicIgrok24.
                                If f2.fAdvantage_loss(z14Cell4) = False And f2.fAdvantage_loss(z14Cell5) = False Then    ' условия валет и 10 в 14з
                                    ' This is a second, independent pass over vPozicIgrok24,
                                    ' keeping rows located at any of z14 cells 1 to 3. If the
                                    ' quad's own position equals one of those cells, the quad row
                                    ' comes up again here and is rejected by the pair test below.
                                    For i12 As Integer = 0 To vNumPozicIgrok24 - 1
                                        curPos = vPozicIgrok24(i12, 0)
                                        Select Case curPos
                                            Case z14Cell1, z14Cell2, z14Cell3    ' К, Т, Б - ищем: 12з
                                                z12Cell1 = vPozicIgrok24(i12, 1) : z12Cell4 = vPozicIgrok24(i12, 4) : z12Cell5 = vPozicIgrok24(i12, 5)
                                                z12Cell2 = vPozicIgrok24(i12, 2) : z12Cell3 = vPozicIgrok24(i12, 3) : z12Pos = vPozicIgrok24(i12, 0)
                                                ' VB gives And higher precedence than Or, so this
                                                ' reads as (cells 2,3 equal quad's 2,3) Or (cells
                                                ' 2,3 equal quad's 3,2). The row is skipped when it
                                                ' carries the same unordered pair as the quad.
                                                ' Example: a quad with cells 2,3 = 8,15 rejects rows
                                                ' holding 8,15 and 15,8 alike.
                                                If z12Cell2 = quadCell2 And z12Cell3 = quadCell3 Or z12Cell2 = quadCell3 And z12Cell3 = quadCell2 Then
                                                    Continue For ' только 12з+12з и нет дамы - получим справочный ход
                                                Else
                                                    ' The z12 candidate must pass the same three-cell
                                                    ' test as the quad: cells 1, 4 and 5 all False from
                                                    ' fAdvantage_loss.
                                                    If f2.fAdvantage_loss(z12Cell1) = False And f2.fAdvantage_loss(z12Cell4) = False And _
                                                      f2.fAdvantage_loss(z12Cell5) = False Then    ' условия на 12з
                                                        ' 12з+12з и 12з+24з уже отработано:
                                                        ' определяем карты для 12з-проверки
                                                        posFlag = 0   ' флаг
                                                        ' other1 and other2 become the two z14 cells that
                                                        ' curPos (still the z12 row's position) did not
                                                        ' match, in cell order. Example: z14 cells 7, 12, 20
                                                        ' and curPos 12 give other1 = 7 and other2 = 20. The
                                                        ' checks run cell 1, 2, 3 and posFlag blocks later
                                                        ' ones, so if two z14 cells hold the same value, the
                                                        ' earliest match decides.
                                                        If posFlag = 0 Then       ' позиция не определена 
                                                            If curPos = z14Cell1 Then       ' валет
                                                                other1 = z14Cell2 : other2 = z14Cell3 : posFlag = 1
                                                            End If
                                                        End If
                                                        If posFlag = 0 Then
                                                            If curPos = z14Cell2 Then       ' 10ка
                                                                other1 = z14Cell1 : other2 = z14Cell3 : posFlag = 1
                                                            End If
                                                        End If
                                                        If posFlag = 0 Then
                                                            If curPos = z14Cell3 Then       ' Q
                                                                other1 = z14Cell1 : other2 = z14Cell2 : posFlag = 1
                                                            End If
                                                        End If
                                                        ' posFlag always reaches 1 here, because the Case
                                                        ' above already matched one of the three z14 cells,
                                                        ' and 1 = 1 is constant. The 15-table scan therefore
                                                        ' runs for every z12 candidate that passed its cell
                                                        ' test.
                                                        If posFlag = 1 Then       ' позиция определена
                                                            If 1 = 1 Then      ' все проверки 14з-выполнены
                                                                ' curPos is reused for the 15-table position, and
                                                                ' the z12 row's position it held is not read again
                                                                ' in this iteration. Only rows whose column 0 equals
                                                                ' z12Pos are examined.
                                                                For i15 As Integer = 0 To vNumPozicIgrok15 - 1
                                                                    curPos = vPozicIgrok15(i15, 0)
                                                                    Select Case curPos
                                                                        Case z12Pos    ' выбираем 15з, ищем partner для к,т,б: 34з
                                                                            z15Pos = vPozicIgrok15(i15, 0) : z15Cell1 = vPozicIgrok15(i15, 1) : z15Cell2 = vPozicIgrok15(i15, 2)
                                                                            z15Cell6 = vPozicIgrok15(i15, 6) : z15Cell7 = vPozicIgrok15(i15, 7) : z15Cell3 = vPozicIgrok15(i15, 3)
                                                                            ' Cell 3 of the z15 row must differ from all four
                                                                            ' paired cells (quad cells 2,3 and z12 cells 2,3),
                                                                            ' and cells 6 and 7 must pass fAdvantage_loss. Cells
                                                                            ' 1 and 2 are looked up as positions next, and cell
                                                                            ' 3 is kept to exclude innermost rows that contain
                                                                            ' it.
                                                                            If z15Cell3 <> quadCell2 And z15Cell3 <> quadCell3 And z15Cell3 <> z12Cell2 And z15Cell3 <> z12Cell3 And f2.fAdvantage_loss(z15Cell6) = False And f2.fAdvantage_loss(z15Cell7) = False Then
                                                                                ' отсутствие 12з, у.к.на 15з
                                                                                For i24 As Integer = 0 To vNumPozicIgrok24 - 1
                                                                                    ' A third pass over vPozicIgrok24 keeps rows located
                                                                                    ' at z15 cell 1 or z15 cell 2. The cell that matched
                                                                                    ' gives the row to examine, and the other one
                                                                                    ' becomes partner below.
                                                                                    curPos = vPozicIgrok24(i24, 0)
                                                                                    Select Case curPos
                                                                                        Case z15Cell1, z15Cell2    ' ищем partner
                                                                                            z24Cell1 = vPozicIgrok24(i24, 1) : z24Cell4 = vPozicIgrok24(i24, 4) : z24Cell5 = vPozicIgrok24(i24, 5)
                                                                                            z24Cell2 = vPozicIgrok24(i24, 2) : z24Cell3 = vPozicIgrok24(i24, 3) : z24Pos = vPozicIgrok24(i24, 0)
                                                                                            ' An innermost row is skipped when its cells 2 and 3
                                                                                            ' repeat, in either order, the quad's pair or the
                                                                                            ' z12 row's pair. As above, each And pair groups
                                                                                            ' before the Ors.
                                                                                            If z24Cell2 = quadCell2 And z24Cell3 = quadCell3 Or z24Cell2 = quadCell3 And z24Cell3 = quadCell2 _
                                                                                              Or z24Cell2 = z12Cell2 And z24Cell3 = z12Cell3 Or z24Cell2 = z12Cell3 And z24Cell3 = z12Cell2 _
                                                                                              Or z24Cell2 = z12Cell2 And z24Cell3 = z12Cell3 Or z24Cell2 = z12Cell3 And z24Cell3 = z12Cell2 Then
                                                                                                Continue For   ' есть справочный ход
                                                                                            Else
                                                                                                ' Neither cell 2 nor cell 3 of the row may equal z15
                                                                                                ' cell 3, and its cell 1 must pass fAdvantage_loss.
                                                                                                ' Cells 4 and 5 are handled by the flag30 step
                                                                                                ' below: one must equal other1 or other2, and the
                                                                                                ' other is tested as z30b.
                                                                                                If z24Cell2 <> z15Cell3 And z24Cell3 <> z15Cell3 And f2.fAdvantage_loss(z24Cell1) = False Then
                                                                                                    ' ± даму на 15з, у.к. на 24з
                                                                                                    ' определяем partnerFlag партнер для 15з
                                                                                                    partnerFlag = 0   ' флаг
                                                                                                    ' partner becomes the z15 cell, 1 or 2, that this
                                                                                                    ' row's position did not match. Example: z15 cells
                                                                                                    ' 40 and 41 with curPos 41 give partner = 40. If
                                                                                                    ' both cells hold the same value, the first check
                                                                                                    ' wins and partner equals curPos.
                                                                                                    If partnerFlag = 0 Then       ' партнер для 15з не определен
                                                                                                        If curPos = z15Cell1 Then
                                                                                                            partner = z15Cell2 : partnerFlag = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If partnerFlag = 0 Then
                                                                                                        If curPos = z15Cell2 Then
                                                                                                            partner = z15Cell1 : partnerFlag = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' partnerFlag is always 1 here because the Case
                                                                                                    ' matched cell 1 or cell 2. partner's value must
                                                                                                    ' then return False from fAdvantage_loss before the
                                                                                                    ' link step.
                                                                                                    If partnerFlag = 1 Then       ' партнер для 15з определен
                                                                                                        If f2.fAdvantage_loss(partner) = False Then    ' у.к.: на 30з
                                                                                                            ' определяем flag30 для 30з
                                                                                                            flag30 = 0 ' флаг
                                                                                                            ' This step ties the innermost row back to the z14
                                                                                                            ' row: its cell 4 or cell 5 must equal other1 or
                                                                                                            ' other2. z30a gets the other of other1/other2, and
                                                                                                            ' z30b gets the other of cells 4/5. Checks run
                                                                                                            ' cell4/other1, cell4/other2, cell5/other1,
                                                                                                            ' cell5/other2, and the first hit wins. Example:
                                                                                                            ' other1 = 7, other2 = 20, cells 4,5 = 30,20; only
                                                                                                            ' the last check hits, giving z30a = 7 and z30b =
                                                                                                            ' 30. With no hit, flag30 stays 0 and the row is
                                                                                                            ' dropped.
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell4 = other1 Then    ' J
                                                                                                                    z30a = other2 : z30b = z24Cell5 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell4 = other2 Then    ' Q
                                                                                                                    z30a = other1 : z30b = z24Cell5 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell5 = other1 Then    ' J
                                                                                                                    z30a = other2 : z30b = z24Cell4 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell5 = other2 Then    ' Q
                                                                                                                    z30a = other1 : z30b = z24Cell4 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 1 Then    ' позиция определена
                                                                                                                ' Both leftover values must return False from
                                                                                                                ' fAdvantage_loss. Only then is the whole chain of
                                                                                                                ' quad, z14, z12, z15 and innermost row complete,
                                                                                                                ' and quadPos goes to the final test.
                                                                                                                If f2.fAdvantage_loss(z30a) = False And _
                                                                                                                                            f2.fAdvantage_loss(z30b) = False Then

                                                                                                                    '   —————————————————————————
                                                                                                                    '   условия 14з-12з+12з-15з+30з выполнены

                                                                                                                    '   проверка 14з+14з на БД
                                                                                                                    ' б(14з+14з) или к(12з)
                                                                                                                    If (f2.fCourseIsResolved_2(quadPos, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(quadPos) = False) Or Igrok = "0")) = True Then
                                                                                                                        ' This line is reached only when
                                                                                                                        ' fCourseIsResolved_2(quadPos, 2) is True and either
                                                                                                                        ' Igrok is "+" with
                                                                                                                        ' fCheck_DangerousCagesAtDagger(quadPos) False, or
                                                                                                                        ' Igrok is "0". Any other Igrok value fails. And/Or
                                                                                                                        ' do not short-circuit, so both calls run for every
                                                                                                                        ' completed chain. Exit Sub leaves all loops at
                                                                                                                        ' once, so later rows are never tried after a result
                                                                                                                        ' is stored.
                                                                                                                        vPozicIgrok = quadPos : vFlag3 = 1 : Exit Sub
                                                                                                                    End If

                                                                                                                    '   —————————————————————————

                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                    End Select
                                                                                Next
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                End If
            Next
        End If
        '   ——————————————————————————
        If n = 1 Then
            ' This branch repeats the n = 2 search step for step, but reads vPozicProtivnik24, 12
            ' and 15 and uses fAdvantage_prize_4Z as the per-cell test, where a cell passes when
            ' the call returns False. A change to the matching rules in one branch needs the same
            ' change in the other.
            For iQuad As Integer = 0 To vNumPozicProtivnik24 - 1
                quadCell1 = vPozicProtivnik24(iQuad, 1) : quadCell4 = vPozicProtivnik24(iQuad, 4) : quadCell5 = vPozicProtivnik24(iQuad, 5)      ' условия на каре -  исключаем ком-ию
                quadCell2 = vPozicProtivnik24(iQuad, 2) : quadCell3 = vPozicProtivnik24(iQuad, 3) : quadPos = vPozicProtivnik24(iQuad, 0)
                ' As in the other branch, quad cells 1, 4 and 5 are tested with every call made,
                ' and cells 2 and 3 form the pair that later rows must not repeat.
                If f2.fAdvantage_prize_4Z(quadCell1) = False And f2.fAdvantage_prize_4Z(quadCell4) = False And _
                               f2.fAdvantage_prize_4Z(quadCell5) = False Then        ' ком-ия на каре исключена
                    For i14 As Integer = 0 To vNumPozicProtivnik12 - 1
                        curPos = vPozicProtivnik12(i14, 0)
                        Select Case curPos
                            Case quadPos       ' выбираем 14з
                                z14Pos = vPozicProtivnik12(i14, 0) : z14Cell1 = vPozicProtivnik12(i14, 1) : z14Cell2 = vPozicProtivnik12(i14, 2)
                                z14Cell3 = vPozicProtivnik12(i14, 3) : z14Cell4 = vPozicProtivnik12(i14, 4) : z14Cell5 = vPozicProtivnik12(i14, 5)
                                ' Only z14 cells 4 and 5 are tested. Cells 1 to 3 are the
                                ' positions looked up in the next pass over vPozicProtivnik24.
                                If f2.fAdvantage_prize_4Z(z14Cell4) = False And f2.fAdvantage_prize_4Z(z14Cell5) = False Then    ' ком-ия на валет и 10 в 14з - исключена
                                    For i12 As Integer = 0 To vNumPozicProtivnik24 - 1
                                        curPos = vPozicProtivnik24(i12, 0)
                                        Select Case curPos
                                            Case z14Cell1, z14Cell2, z14Cell3    ' К, Т, Б
                                                z12Cell1 = vPozicProtivnik24(i12, 1) : z12Cell4 = vPozicProtivnik24(i12, 4) : z12Cell5 = vPozicProtivnik24(i12, 5)
                                                z12Cell2 = vPozicProtivnik24(i12, 2) : z12Cell3 = vPozicProtivnik24(i12, 3) : z12Pos = vPozicProtivnik24(i12, 0)
                                                ' Rejects a z12 candidate that carries the quad's
                                                ' cells 2 and 3 in either order, grouped as (a And
                                                ' b) Or (c And d) by VB precedence.
                                                If z12Cell2 = quadCell2 And z12Cell3 = quadCell3 Or z12Cell2 = quadCell3 And z12Cell3 = quadCell2 Then
                                                    Continue For ' только 12з+12з и нет дамы - получим справочный ход
                                                Else
                                                    ' The z12 candidate gets the three-cell test on
                                                    ' cells 1, 4 and 5, now with fAdvantage_prize_4Z.
                                                    If f2.fAdvantage_prize_4Z(z12Cell1) = False And f2.fAdvantage_prize_4Z(z12Cell4) = False And _
                                                      f2.fAdvantage_prize_4Z(z12Cell5) = False Then    ' ком-ия на 12з исключена
                                                        ' 12з+12з и 12з+24з уже отработаны:
                                                        ' определяем карты для 12з-проверки
                                                        posFlag = 0   ' флаг
                                                        ' other1 and other2 become the two z14 cells that
                                                        ' curPos did not match, with the first match taken
                                                        ' in cell order. posFlag always ends at 1, since the
                                                        ' Case above matched one of the three.
                                                        If posFlag = 0 Then       ' позиция не определена 
                                                            If curPos = z14Cell1 Then       ' валет
                                                                other1 = z14Cell2 : other2 = z14Cell3 : posFlag = 1
                                                            End If
                                                        End If
                                                        If posFlag = 0 Then
                                                            If curPos = z14Cell2 Then       ' 10ка
                                                                other1 = z14Cell1 : other2 = z14Cell3 : posFlag = 1
                                                            End If
                                                        End If
                                                        If posFlag = 0 Then
                                                            If curPos = z14Cell3 Then       ' Q
                                                                other1 = z14Cell1 : other2 = z14Cell2 : posFlag = 1
                                                            End If
                                                        End If
                                                        If posFlag = 1 Then       ' позиция определена
                                                            If 1 = 1 Then      ' все проверки 14з-выполнены
                                                                ' curPos is reused for the vPozicProtivnik15
                                                                ' position, and only rows at z12Pos are examined.
                                                                For i15 As Integer = 0 To vNumPozicProtivnik15 - 1
                                                                    curPos = vPozicProtivnik15(i15, 0)
                                                                    Select Case curPos
                                                                        Case z12Pos    ' выбираем 15з, ищем partner для к,т,б: 34з
                                                                            z15Pos = vPozicProtivnik15(i15, 0) : z15Cell1 = vPozicProtivnik15(i15, 1) : z15Cell2 = vPozicProtivnik15(i15, 2)
                                                                            z15Cell6 = vPozicProtivnik15(i15, 6) : z15Cell7 = vPozicProtivnik15(i15, 7) : z15Cell3 = vPozicProtivnik15(i15, 3)
                                                                            ' z15 cell 3 must avoid all four paired cells, and
                                                                            ' cells 6 and 7 must pass fAdvantage_prize_4Z.
                                                                            If z15Cell3 <> quadCell2 And z15Cell3 <> quadCell3 And z15Cell3 <> z12Cell2 And z15Cell3 <> z12Cell3 And f2.fAdvantage_prize_4Z(z15Cell6) = False And f2.fAdvantage_prize_4Z(z15Cell7) = False Then
                                                                                ' отсутствие 12з, ком-ия на 15з - исключена
                                                                                For i24 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                                                    curPos = vPozicProtivnik24(i24, 0)
                                                                                    Select Case curPos
                                                                                        Case z15Cell1, z15Cell2    ' ищем partner
                                                                                            z24Cell1 = vPozicProtivnik24(i24, 1) : z24Cell4 = vPozicProtivnik24(i24, 4) : z24Cell5 = vPozicProtivnik24(i24, 5)
                                                                                            z24Cell2 = vPozicProtivnik24(i24, 2) : z24Cell3 = vPozicProtivnik24(i24, 3) : z24Pos = vPozicProtivnik24(i24, 0)
                                                                                            If z24Cell2 = quadCell2 And z24Cell3 = quadCell3 Or z24Cell2 = quadCell3 And z24Cell3 = quadCell2 _
                                                                                              Or z24Cell2 = z12Cell2 And z24Cell3 = z12Cell3 Or z24Cell2 = z12Cell3 And z24Cell3 = z12Cell2 _
                                                                                              Or z24Cell2 = z12Cell2 And z24Cell3 = z12Cell3 Or z24Cell2 = z12Cell3 And z24Cell3 = z12Cell2 Then
                                                                                                Continue For   ' есть справочный ход
                                                                                            Else
                                                                                                ' As in the n = 2 branch, cells 2 and 3 must not
                                                                                                ' equal z15 cell 3 and cell 1 must pass. Cells 4 and
                                                                                                ' 5 are left to the flag30 link.
                                                                                                If z24Cell2 <> z15Cell3 And z24Cell3 <> z15Cell3 And f2.fAdvantage_prize_4Z(z24Cell1) = False Then
                                                                                                    ' ком-ию на 15з, ком-ию на 24з - исключим
                                                                                                    ' определяем partnerFlag партнер для 15з
                                                                                                    partnerFlag = 0   ' флаг
                                                                                                    ' partner is whichever of z15 cells 1 and 2 this
                                                                                                    ' row's position did not match. With equal cells,
                                                                                                    ' the first check wins.
                                                                                                    If partnerFlag = 0 Then       ' партнер для 15з не определен
                                                                                                        If curPos = z15Cell1 Then
                                                                                                            partner = z15Cell2 : partnerFlag = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If partnerFlag = 0 Then
                                                                                                        If curPos = z15Cell2 Then
                                                                                                            partner = z15Cell1 : partnerFlag = 1
                                                                                                        End If
                                                                                                    End If
                                                                                                    If partnerFlag = 1 Then       ' партнер для 15з определен
                                                                                                        If f2.fAdvantage_prize_4Z(partner) = False Then    ' ком-ия на 30з -исключена
                                                                                                            ' определяем flag30 для 30з
                                                                                                            flag30 = 0 ' флаг
                                                                                                            ' This is the same four-way link as the other
                                                                                                            ' branch: the first of cell4/other1, cell4/other2,
                                                                                                            ' cell5/other1, cell5/other2 that matches sets z30a
                                                                                                            ' and z30b. With no match, the row is dropped.
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell4 = other1 Then    ' J
                                                                                                                    z30a = other2 : z30b = z24Cell5 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell4 = other2 Then    ' Q
                                                                                                                    z30a = other1 : z30b = z24Cell5 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell5 = other1 Then    ' J
                                                                                                                    z30a = other2 : z30b = z24Cell4 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 0 Then    ' не определена
                                                                                                                If z24Cell5 = other2 Then    ' Q
                                                                                                                    z30a = other1 : z30b = z24Cell4 : flag30 = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If flag30 = 1 Then    ' позиция определена
                                                                                                                ' The two leftover values get the final per-cell
                                                                                                                ' test before the chain counts as complete.
                                                                                                                If f2.fAdvantage_prize_4Z(z30a) = False And _
                                                                                                                                        f2.fAdvantage_prize_4Z(z30b) = False Then
                                                                                                                    '   —————————————————————————
                                                                                                                    '   условия на 14з-12з+12з-15з+30з выполнены

                                                                                                                    '   проверка 14з+14з на БД
                                                                                                                    ' б(14з+14з) или к(12з)
                                                                                                                    If (f2.fCourseIsResolved_2(quadPos, n) And f2.fCourseIsResolved_2(quadPos, 2) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(quadPos) = False) Or Igrok = "0")) = True Then
                                                                                                                        ' Unlike the n = 2 branch, this test calls
                                                                                                                        ' fCourseIsResolved_2 twice, with n (here 1) and
                                                                                                                        ' with 2, and both must be True alongside the Igrok
                                                                                                                        ' check. All operands are evaluated. The result goes
                                                                                                                        ' to vPozicIgrok and vFlag3, the same fields the n =
                                                                                                                        ' 2 branch writes.
                                                                                                                        vPozicIgrok = quadPos : vFlag3 = 1 : Exit Sub
                                                                                                                    End If

                                                                                                                    '   —————————————————————————
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                    End Select
                                                                                Next
                                                                            End If
                                                                    End Select
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next

                                End If
                        End Select
                    Next
                End If
            Next
        End If
        '   ——————————————————————————

    End Sub
    ''' <summary>
    ''' Runs only when Protivnik is "0", searching vPozicProtivnik20, 30 and 31 for a linked chain
    ''' of positions. On the first chain where fCourseIsResolved_2(pos14, 2) is True, it stores
    ''' pos14 in vPozicIgrok, sets vFlag3 to 1 and leaves; otherwise neither field changes. Every
    ''' 20-table row in this method must pass the same two-part test: fPosRoundPos(position, cell 1)
    ''' True and fAdvantage_prize_4Z(cell 1) False.
    ''' </summary>
    Private Sub fProtection_14Z_14_12Z_Plus_12Z_24Z_Plus_12Z_34Z()
        Dim posFlag As Integer, partnerFlag As Integer, pos14 As Integer, curPos As Integer, firstPos As Integer, partner As Integer, _
           pos12 As Integer, pairPos As Integer, twinPos As Integer, cell14_1 As Integer, secondPos As Integer, cell12_1 As Integer, pair1 As Integer, _
           twin1 As Integer, cell14_3 As Integer, cell12_2 As Integer, pair3 As Integer, twin3 As Integer, cell14_4 As Integer, cell12_3 As Integer, _
           pair4 As Integer, twin4 As Integer, cell14_5 As Integer, cell12_4 As Integer, pair5 As Integer, twin5 As Integer

        ' 14з+12з из 44з
        If Protivnik = "0" Then   ' не участвует
            ' Each row of vPozicProtivnik20 is tried in index order as the starting position. An
            ' empty table, or a Protivnik value other than "0", ends the method with no result.
            For i20 As Integer = 0 To vNumPozicProtivnik20 - 1
                ' 14з
                pos14 = vPozicProtivnik20(i20, 0) : cell14_1 = vPozicProtivnik20(i20, 1) : cell14_3 = vPozicProtivnik20(i20, 3) : cell14_4 = vPozicProtivnik20(i20, 4)
                cell14_5 = vPozicProtivnik20(i20, 5)
                ' This is the two-part row test on the starting row. Both calls run, because And
                ' does not short-circuit.
                If f2.fPosRoundPos(pos14, cell14_1) = True And f2.fAdvantage_prize_4Z(cell14_1) = False Then ' условия на 14з

                    ' This loop only checks that vPozicProtivnik30 has a row at pos14. None of
                    ' that row's columns is read, so each such row repeats the same inner search,
                    ' and with none the candidate is dropped.
                    For i30 As Integer = 0 To vNumPozicProtivnik30 - 1
                        curPos = vPozicProtivnik30(i30, 0)
                        Select Case curPos
                            Case pos14
                                ' 12з из 44з на 30з
                                For i31 As Integer = 0 To vNumPozicProtivnik31 - 1
                                    curPos = vPozicProtivnik31(i31, 0)
                                    Select Case curPos
                                        Case pos14
                                            ' The vPozicProtivnik31 row located at pos14 supplies
                                            ' cells 1 to 3, three positions that are each looked
                                            ' up in vPozicProtivnik20 next.
                                            pos12 = vPozicProtivnik31(i31, 0) : cell12_1 = vPozicProtivnik31(i31, 1) : cell12_2 = vPozicProtivnik31(i31, 2)
                                            cell12_3 = vPozicProtivnik31(i31, 3) : cell12_4 = vPozicProtivnik31(i31, 4)
                                            If True Then
                                                ' If True always passes. This pass keeps 20-table
                                                ' rows located at any of cell12_1, cell12_2 or
                                                ' cell12_3, each under the two-part row test.
                                                For iPair As Integer = 0 To vNumPozicProtivnik20 - 1
                                                    curPos = vPozicProtivnik20(iPair, 0)
                                                    Select Case curPos
                                                        Case cell12_1, cell12_2, cell12_3
                                                            pairPos = vPozicProtivnik20(iPair, 0) : pair1 = vPozicProtivnik20(iPair, 1) : _
                                                            pair3 = vPozicProtivnik20(iPair, 3) : pair4 = vPozicProtivnik20(iPair, 4) : _
                                                            pair5 = vPozicProtivnik20(iPair, 5)
                                                            If f2.fPosRoundPos(pairPos, pair1) = True And f2.fAdvantage_prize_4Z(pair1) = False Then
                                                                ' определяем firstPos, secondPos для 14з+12з
                                                                posFlag = 0   ' флаг
                                                                ' firstPos and secondPos become the two 31-row cells
                                                                ' that curPos did not match, with the first match
                                                                ' taken in order cell 1, 2, 3. Example: cells 5, 9,
                                                                ' 14 with curPos 5 give firstPos = 9 and secondPos =
                                                                ' 14. posFlag always reaches 1 because the Case
                                                                ' already matched.
                                                                If posFlag = 0 Then    ' не определена
                                                                    If curPos = cell12_1 Then    ' J
                                                                        firstPos = cell12_2 : secondPos = cell12_3 : posFlag = 1
                                                                    End If
                                                                End If
                                                                If posFlag = 0 Then    ' не определена
                                                                    If curPos = cell12_2 Then    ' Q
                                                                        firstPos = cell12_1 : secondPos = cell12_3 : posFlag = 1
                                                                    End If
                                                                End If
                                                                If posFlag = 0 Then    ' не определена
                                                                    If curPos = cell12_3 Then    ' K
                                                                        firstPos = cell12_1 : secondPos = cell12_2 : posFlag = 1
                                                                    End If
                                                                End If
                                                                If posFlag = 1 Then    ' позиция определена
                                                                    If True Then
                                                                        ' ищем partner в 14з
                                                                        For iTwin As Integer = 0 To vNumPozicProtivnik20 - 1
                                                                            ' A third pass over vPozicProtivnik20 keeps rows
                                                                            ' located at firstPos or secondPos. The row found
                                                                            ' must pass the same two-part test, so one of the
                                                                            ' two remaining cells is checked as a full row.
                                                                            curPos = vPozicProtivnik20(iTwin, 0)
                                                                            Select Case curPos
                                                                                Case firstPos, secondPos
                                                                                    twinPos = vPozicProtivnik20(iTwin, 0) : twin1 = vPozicProtivnik20(iTwin, 1) : _
                                                                                    twin3 = vPozicProtivnik20(iTwin, 3) : twin4 = vPozicProtivnik20(iTwin, 4) : _
                                                                                    twin5 = vPozicProtivnik20(iTwin, 5)
                                                                                    If f2.fPosRoundPos(twinPos, twin1) = True And f2.fAdvantage_prize_4Z(twin1) = False Then
                                                                                        ' найден жалудевый двойной
                                                                                        ' определяем partner для жалудевого двойного: partnerFlag
                                                                                        partnerFlag = 0   ' флаг
                                                                                        ' partner is whichever of firstPos and secondPos
                                                                                        ' this row did not match. If they are equal, the
                                                                                        ' first check wins and partner equals curPos.
                                                                                        If partnerFlag = 0 Then    ' не определена
                                                                                            If curPos = firstPos Then    ' двойной
                                                                                                partner = secondPos : partnerFlag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If partnerFlag = 0 Then   ' не определена
                                                                                            If curPos = secondPos Then    ' двойной
                                                                                                partner = firstPos : partnerFlag = 1
                                                                                            End If
                                                                                        End If
                                                                                        If partnerFlag = 1 Then   ' позиция определена
                                                                                            ' partner only needs fAdvantage_prize_4Z to return
                                                                                            ' False. It is not looked up as a row or checked
                                                                                            ' with fPosRoundPos.
                                                                                            If f2.fAdvantage_prize_4Z(partner) = False Then

                                                                                                ' partner не является ком-ия
                                                                                                If f2.fCourseIsResolved_2(pos14, 2) = True Then
                                                                                                    ' fCourseIsResolved_2 is called with the fixed
                                                                                                    ' argument 2. The stored value is the starting
                                                                                                    ' pos14, not any of the positions found deeper. Exit
                                                                                                    ' Sub ends every loop at the first success.
                                                                                                    vPozicIgrok = pos14 : vFlag3 = 1
                                                                                                    Exit Sub
                                                                                                End If

                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                    End Select
                                Next
                        End Select
                    Next
                End If
            Next
        End If
    End Sub    'fProtection_14Z_14_12Z_Plus_12Z_24Z_Plus_12Z_34Z
End Class
