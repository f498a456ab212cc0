' Scans position tables held in myGlobalData for board patterns and passes each match to
' fMass3_Mass26, with a pattern code (12, 10 or 6) and a fourth argument of 2 for the Igrok tables
' or 1 for the Protivnik tables. Each routine has a white half over the Igrok tables and a black
' half over the Protivnik tables. The white half filters pieces with f2.fAdvantage_loss or
' f2.fNotToLoseAdvantage; the black half uses f2.fAdvantage_prize_4Z or f2.fAdvantage_prize. Rows
' of different tables are joined by equal values between column 0 of one table and a column of
' another, so the tables and their vNum counts must be filled before any of these routines runs.
' fFShablons1 first rebuilds eight templates from the S1 to S8 resources as cell offsets, then
' lays them on vpole2 around cell pairs from the 24 tables.
Imports System.IO

Partial Public Class myPriv1
    ''' <summary>
    ''' Joins every row of the 40 table to each row of the 15 table with the same column 0 value.
    ''' For a match, the pieces in columns 6 and 7 must both pass the side's test. Columns 1 and 2
    ''' are then registered crosswise: column 2 (xE) is passed when column 1 (xD) passes, and xD is
    ''' passed when xE passes, each with the 40 row key xA, code 12 and the move coordinate from
    ''' column 3.
    ''' </summary>
    Private Sub fF4ZClosedCageOfDagger_2Zero()
        '
        ' Клетка из 4-х кинжалов (с 2 нулями)
        '
        Dim xA As Integer
        Dim xB As Integer
        Dim xC As Integer
        Dim xD As Integer
        Dim xE As Integer
        Dim xF As Integer
        Dim xG As Integer
        Dim xH As Integer
        ' i walks the 40 table and j the 15 table; the whole 15 table is rescanned for every 40
        ' row, so the work grows as the product of the two counts.
        Dim i As Integer
        Dim j As Integer
        '=============================================================================================================

        If myGlobalData.Igrok = "+" Then

            ' За Белых
            For i = 0 To (myGlobalData.vNumPozicIgrok40 - 1)
                '
                xA = myGlobalData.vPozicIgrok40(i, 0)
                '
                For j = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
                    '
                    xB = myGlobalData.vPozicIgrok15(j, 0)

                    ' A Select Case with a single Case works as an equality test here: only 15
                    ' rows whose column 0 equals the current 40 key go further. Several matching
                    ' 15 rows each get their own pass and their own registrations.
                    Select Case xB
                        Case xA

                            xC = myGlobalData.vPozicIgrok15(j, 0)
                            ' Номер фигуры, которая готовит решение
                            xD = myGlobalData.vPozicIgrok15(j, 1)
                            ' Номер фигуры, которая выполняет 1-й ход решения 
                            xE = myGlobalData.vPozicIgrok15(j, 2)
                            ' Номер фигуры, которая выполняет 2-й ход решения 
                            xF = myGlobalData.vPozicIgrok15(j, 6)
                            ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XD второй ход!
                            xG = myGlobalData.vPozicIgrok15(j, 7)
                            ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XE второй ход !!! r-

                            xH = myGlobalData.vPozicIgrok15(j, 3)
                            ' Координата хода

                            If Not (f2.fAdvantage_loss(xF) Or f2.fAdvantage_loss(xG)) Then
                                '
                                ' если не терять фигур быстрее, чем исполняется 1-я или 2-я фигура из решения
                                '
                                If Not f2.fAdvantage_loss(xD) Then fMass3_Mass26(xE, xA, 12, 2, xH, -1, -1, -1)
                                ' This If is independent of the one before it, so both pieces can
                                ' be registered for one match. Example: if fAdvantage_loss is true
                                ' for xD only, xE is not registered but xD is, by this line. VB's
                                ' Or in the guard above evaluates both operands, so both xF and xG
                                ' are always tested.
                                If Not f2.fAdvantage_loss(xE) Then fMass3_Mass26(xD, xA, 12, 2, xH, -1, -1, -1)
                                '
                            End If

                    End Select
                    '
                Next
                '
            Next

        End If

        '=============================================================================================================


        ' Для чёрных, если режимы идентичны
        If myGlobalData.Protivnik = "+" Then

            ' Mirror of the white half over the Protivnik 40 and 15 tables. It is gated on
            ' myGlobalData.Protivnik, tests with fAdvantage_prize_4Z and passes 1 instead of 2 as
            ' the fourth argument.
            For i = 0 To (myGlobalData.vNumPozicProtivnik40 - 1)
                '
                xA = myGlobalData.vPozicProtivnik40(i, 0)
                '
                For j = 0 To (myGlobalData.vNumPozicProtivnik15 - 1)
                    '
                    xB = myGlobalData.vPozicProtivnik15(j, 0)

                    ' As in the white half, the only filter at this level is that column 0 of the
                    ' 15 row equals xA.
                    Select Case xB
                        Case xA

                            xC = myGlobalData.vPozicProtivnik15(j, 0)
                            ' Номер фигуры, которая готовит решение
                            xD = myGlobalData.vPozicProtivnik15(j, 1)
                            ' Номер фигуры, которая выполняет 1-й ход решения 
                            xE = myGlobalData.vPozicProtivnik15(j, 2)
                            ' Номер фигуры, которая выполняет 2-й ход решения 
                            xF = myGlobalData.vPozicProtivnik15(j, 6)
                            ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XD второй ход!
                            xG = myGlobalData.vPozicProtivnik15(j, 7)
                            ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XE второй ход !!! r-

                            xH = myGlobalData.vPozicProtivnik15(j, 3)
                            ' Координата хода

                            If Not (f2.fAdvantage_prize_4Z(xF) Or f2.fAdvantage_prize_4Z(xG)) Then
                                '
                                ' если не терять фигур быстрее, чем исполняется 1-я или 2-я фигура из решения
                                '
                                If Not f2.fAdvantage_prize_4Z(xD) Then fMass3_Mass26(xE, xA, 12, 1, xH, -1, -1, -1)
                                ' Same crosswise rule as the white half: a passing xE registers
                                ' xD, and a passing xD registers xE.
                                If Not f2.fAdvantage_prize_4Z(xE) Then fMass3_Mass26(xD, xA, 12, 1, xH, -1, -1, -1)
                                '
                            End If

                    End Select
                    '
                Next
                '
            Next

        End If

        '=============================================================================================================

    End Sub
    ''' <summary>
    ''' Chains four table lookups and registers the shared key xY with code 10 only when every link
    ''' holds. A 27 row gives a key and two pieces. A 24 row with that key gives xC and two more
    ''' pieces. A 15 row keyed by one of the 27 pieces gives two pieces, and their own 15 rows are
    ''' searched next. Finally, one of those rows must name xC in column 1 or 2. At each link,
    ''' coordinates must not collide with earlier ones and every named piece must pass the side's
    ''' test. Both halves run on every call, because no mode flag is checked here.
    ''' </summary>
    Private Sub fF3Z_3_12_Plus_22_12_3()
        '
        ' Тюрьма (Вилка в 11 сектор на 2 откатки)
        ' 3 - 12 Плюс 22 - 12 - 3
        '
        Dim xA As Integer
        Dim xB As Integer
        Dim xC As Integer
        Dim xD As Integer
        Dim xE As Integer
        Dim xF As Integer
        Dim xG As Integer
        Dim xH As Integer
        Dim xI As Integer
        Dim xJ As Integer
        Dim xK As Integer
        Dim xL As Integer
        Dim xM As Integer
        Dim xN As Integer
        Dim xO As Integer
        Dim xP As Integer
        Dim xQ As Integer
        Dim xR As Integer
        Dim xS As Integer
        Dim xU As Integer
        Dim xV As Integer
        Dim xW As Integer
        Dim xX As Integer
        Dim xY As Integer
        Dim xZ As Integer
        Dim xC2 As Integer
        Dim xH2 As Integer
        Dim xM2 As Integer
        Dim xQ2 As Integer
        Dim xV2 As Integer
        Dim j As Integer
        Dim k As Integer
        Dim i As Integer
        Dim m As Integer
        '=============================================================================================================

        ' За Белых
        For i = 0 To (myGlobalData.vNumPozicIgrok27 - 1)
            '
            xA = myGlobalData.vPozicIgrok27(i, 0)
            ' Columns 1 and 2 (xF, xK) are the pieces the third level searches the 15 table by.
            ' Columns 3 and 4 (xP, xU) are coordinates that no later row may reuse.
            xF = myGlobalData.vPozicIgrok27(i, 1)
            xK = myGlobalData.vPozicIgrok27(i, 2)
            xP = myGlobalData.vPozicIgrok27(i, 3)
            xU = myGlobalData.vPozicIgrok27(i, 4)
            '
            For j = 0 To (myGlobalData.vNumPozicIgrok24 - 1)
                '
                xB = myGlobalData.vPozicIgrok24(j, 0)

                ' xB is the scratch key for all three nested loops. Select Case reads it once on
                ' entry, so overwriting it inside the k and m loops does not disturb this match.
                Select Case xB
                    Case xA

                        ' xC is the piece the deepest row must name in column 1 or 2, and xH and
                        ' xM must pass the loss test. xQ and xV are this row's coordinates. xY
                        ' equals xA because the Case matched column 0 to xA.
                        xC = myGlobalData.vPozicIgrok24(j, 1)
                        xH = myGlobalData.vPozicIgrok24(j, 4)
                        xM = myGlobalData.vPozicIgrok24(j, 5)
                        xQ = myGlobalData.vPozicIgrok24(j, 2)
                        xV = myGlobalData.vPozicIgrok24(j, 3)
                        xY = myGlobalData.vPozicIgrok24(j, 0)

                        ' Rejects the 24 row when either of its coordinates xQ or xV coincides
                        ' with xP or xU from the 27 row, or when fAdvantage_loss is true for xH or
                        ' xM. Or does not short-circuit, so every operand, both calls included, is
                        ' evaluated each time.
                        If Not ((xP = xQ) Or _
                                (xP = xV) Or _
                                (xU = xQ) Or _
                                (xU = xV) Or _
                                (f2.fAdvantage_loss(xH)) Or _
                                (f2.fAdvantage_loss(xM))) Then

                            ' Third level: any 15 row keyed by either 27 piece, xF or xK. Rows
                            ' keyed by other pieces fall through the Select Case untouched.
                            For k = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
                                '
                                xB = myGlobalData.vPozicIgrok15(k, 0)

                                Select Case xB
                                    Case xF, xK

                                        xC2 = myGlobalData.vPozicIgrok15(k, 0)
                                        ' Номер фигуры, которая готовит решение (жертва)
                                        xH2 = myGlobalData.vPozicIgrok15(k, 1)
                                        ' Номер фигуры, которая выполняет 1-й ход решения 
                                        xM2 = myGlobalData.vPozicIgrok15(k, 2)
                                        ' Номер фигуры, которая выполняет 2-й ход решения 
                                        xQ2 = myGlobalData.vPozicIgrok15(k, 6)
                                        ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XD второй ход!
                                        xV2 = myGlobalData.vPozicIgrok15(k, 7)
                                        ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XE второй ход !!! r-

                                        xZ = myGlobalData.vPozicIgrok15(k, 3)
                                        ' Координата хода

                                        If Not ((xP = xZ) Or _
                                                (xU = xZ) Or _
                                                (f2.fAdvantage_loss(xQ2)) Or _
                                                (f2.fAdvantage_loss(xV2))) Then

                                            ' Sets xI to whichever of xF and xK did not key this
                                            ' row; xE only keeps the second test from overriding
                                            ' the first. Example: with xF=5, xK=9 and row key 9,
                                            ' xI becomes 5. If xF equals xK, the first branch wins
                                            ' and xI is that same piece. Because the Case matched
                                            ' xF or xK, xE always ends at 1.
                                            xE = 0
                                            If xE = 0 Then
                                                If xB = xF Then
                                                    xI = xK
                                                    xE = 1
                                                End If
                                            End If
                                            If xE = 0 Then
                                                If xB = xK Then
                                                    xI = xF
                                                    xE = 1
                                                End If
                                            End If
                                            If xE = 1 Then
                                                ' The partner piece must also pass the loss test
                                                ' before the fourth level is searched.
                                                If Not f2.fAdvantage_loss(xI) Then
                                                    '
                                                    For m = 0 To (myGlobalData.vNumPozicIgrok15 - 1)
                                                        '
                                                        xB = myGlobalData.vPozicIgrok15(m, 0)

                                                        ' Fourth level: 15 rows keyed by either piece in
                                                        ' columns 1 or 2 of the third-level row. The full 15
                                                        ' table is rescanned for every third-level match.
                                                        Select Case xB
                                                            Case xH2, xM2

                                                                ' xO and xN (columns 1 and 2) are compared with xC
                                                                ' further down, and xX (column 3) is this row's move
                                                                ' coordinate. It must differ from all five earlier
                                                                ' coordinates: xZ, xQ, xV, xP and xU.
                                                                xD = myGlobalData.vPozicIgrok15(m, 0)
                                                                ' Номер фигуры, которая готовит решение - рубит жертву, после него следует первая атака в ШАХ
                                                                xO = myGlobalData.vPozicIgrok15(m, 1)
                                                                ' Номер фигуры, которая выполняет 1-й ход решения 
                                                                xN = myGlobalData.vPozicIgrok15(m, 2)
                                                                ' Номер фигуры, которая выполняет 2-й ход решения 
                                                                xR = myGlobalData.vPozicIgrok15(m, 6)
                                                                ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XD второй ход!
                                                                xW = myGlobalData.vPozicIgrok15(m, 7)
                                                                ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XE второй ход !!! r-

                                                                xX = myGlobalData.vPozicIgrok15(m, 3)
                                                                ' Координата хода

                                                                If Not ((xZ = xX) Or _
                                                                        (xQ = xX) Or _
                                                                        (xV = xX) Or _
                                                                        (xP = xX) Or _
                                                                        (xU = xX) Or _
                                                                        (f2.fAdvantage_loss(xR)) Or _
                                                                        (f2.fAdvantage_loss(xW))) Then

                                                                    ' Снимаем вторую фигуру (для проведения первого шаха)

                                                                    xS = 0
                                                                    ' As at the third level, xJ becomes the one of xH2
                                                                    ' and xM2 that did not key this row. xS always ends
                                                                    ' at 1, because the Case matched one of them.
                                                                    If xS = 0 Then
                                                                        If xB = xH2 Then
                                                                            xJ = xM2
                                                                            xS = 1
                                                                        End If
                                                                    End If
                                                                    If xS = 0 Then
                                                                        If xB = xM2 Then
                                                                            xJ = xH2
                                                                            xS = 1
                                                                        End If
                                                                    End If
                                                                    If xS = 1 Then
                                                                        ' The unmatched piece must also pass the loss test.
                                                                        If Not f2.fAdvantage_loss(xJ) Then
                                                                            ' Sets xL to the column of this row that is not xC.
                                                                            ' Example: if xO equals xC, then xL = xN. If neither
                                                                            ' xO nor xN equals xC, xG stays 0 and the chain ends
                                                                            ' without a registration.
                                                                            xG = 0
                                                                            If xG = 0 Then
                                                                                If xO = xC Then
                                                                                    xL = xN
                                                                                    xG = 1
                                                                                End If
                                                                            End If
                                                                            If xG = 0 Then
                                                                                If xN = xC Then
                                                                                    xL = xO
                                                                                    xG = 1
                                                                                End If
                                                                            End If
                                                                            If xG = 1 Then
                                                                                ' Last link: the remaining piece xL must pass. The
                                                                                ' call that follows passes only the key xY, with
                                                                                ' code 10 and -1 in the other slots. Every
                                                                                ' qualifying combination of j, k and m reaches it,
                                                                                ' so the same xY can be passed several times in one
                                                                                ' call.
                                                                                If Not f2.fAdvantage_loss(xL) Then
                                                                                    '
                                                                                    ' Последовательность выполнения шахов
                                                                                    ' c учетом того, что фигуры будут смещены фигурой, идущей на рокировку
                                                                                    '
                                                                                    ' 3 - 12
                                                                                    ' Плюс
                                                                                    ' 22 - 12 - 3
                                                                                    '
                                                                                    fMass3_Mass26(xY, -1, 10, 2, -1, -1, -1, -1)
                                                                                    ' 3 - 12

                                                                                    '
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If

                                                                End If
                                                                '
                                                        End Select
                                                        '
                                                    Next
                                                    '
                                                End If
                                            End If

                                        End If
                                        '
                                End Select
                                '
                            Next
                            '
                        End If
                        '
                End Select
                '
            Next
            '
        Next

        '=============================================================================================================

        ' Для чёрных
        For i = 0 To (myGlobalData.vNumPozicProtivnik27 - 1)
            '
            xA = myGlobalData.vPozicProtivnik27(i, 0)
            ' Black half: the same four-level chain over the Protivnik 27, 24 and 15 tables. It
            ' tests with fAdvantage_prize_4Z and passes 1 as the fourth argument.
            xF = myGlobalData.vPozicProtivnik27(i, 1)
            xK = myGlobalData.vPozicProtivnik27(i, 2)
            xP = myGlobalData.vPozicProtivnik27(i, 3)
            xU = myGlobalData.vPozicProtivnik27(i, 4)
            '
            For j = 0 To (myGlobalData.vNumPozicProtivnik24 - 1)
                '
                xB = myGlobalData.vPozicProtivnik24(j, 0)

                Select Case xB
                    Case xA

                        xC = myGlobalData.vPozicProtivnik24(j, 1)
                        xH = myGlobalData.vPozicProtivnik24(j, 4)
                        xM = myGlobalData.vPozicProtivnik24(j, 5)
                        xQ = myGlobalData.vPozicProtivnik24(j, 2)
                        xV = myGlobalData.vPozicProtivnik24(j, 3)
                        xY = myGlobalData.vPozicProtivnik24(j, 0)

                        ' Same coordinate-collision and piece tests as the white half, with
                        ' fAdvantage_prize_4Z in place of fAdvantage_loss.
                        If Not ((xP = xQ) Or _
                                (xP = xV) Or _
                                (xU = xQ) Or _
                                (xU = xV) Or _
                                (f2.fAdvantage_prize_4Z(xH)) Or _
                                (f2.fAdvantage_prize_4Z(xM))) Then

                            ' Third level over the Protivnik 15 table, keyed by xF or xK from the
                            ' Protivnik 27 row.
                            For k = 0 To (myGlobalData.vNumPozicProtivnik15 - 1)
                                '
                                xB = myGlobalData.vPozicProtivnik15(k, 0)

                                Select Case xB
                                    Case xF, xK

                                        xC2 = myGlobalData.vPozicProtivnik15(k, 0)
                                        ' Номер фигуры, которая готовит решение (жертва)
                                        xH2 = myGlobalData.vPozicProtivnik15(k, 1)
                                        ' Номер фигуры, которая выполняет 1-й ход решения 
                                        xM2 = myGlobalData.vPozicProtivnik15(k, 2)
                                        ' Номер фигуры, которая выполняет 2-й ход решения 
                                        xQ2 = myGlobalData.vPozicProtivnik15(k, 6)
                                        ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XD второй ход!
                                        xV2 = myGlobalData.vPozicProtivnik15(k, 7)
                                        ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XE второй ход !!! r-

                                        xZ = myGlobalData.vPozicProtivnik15(k, 3)
                                        ' Координата хода

                                        If Not ((xP = xZ) Or _
                                                (xU = xZ) Or _
                                                (f2.fAdvantage_prize_4Z(xQ2)) Or _
                                                (f2.fAdvantage_prize_4Z(xV2))) Then

                                            ' Same choice of partner as in the white half: xI is
                                            ' the other of xF and xK, and xE always reaches 1.
                                            xE = 0
                                            If xE = 0 Then
                                                If xB = xF Then
                                                    xI = xK
                                                    xE = 1
                                                End If
                                            End If
                                            If xE = 0 Then
                                                If xB = xK Then
                                                    xI = xF
                                                    xE = 1
                                                End If
                                            End If
                                            If xE = 1 Then
                                                ' The fourth-level scan starts only if
                                                ' fAdvantage_prize_4Z is false for the partner
                                                ' piece.
                                                If Not f2.fAdvantage_prize_4Z(xI) Then
                                                    '
                                                    For m = 0 To (myGlobalData.vNumPozicProtivnik15 - 1)
                                                        '
                                                        xB = myGlobalData.vPozicProtivnik15(m, 0)

                                                        ' Rows keyed by xH2 or xM2; xX must again avoid all
                                                        ' five earlier coordinates.
                                                        Select Case xB
                                                            Case xH2, xM2

                                                                xD = myGlobalData.vPozicProtivnik15(m, 0)
                                                                ' Номер фигуры, которая готовит решение - рубит жертву, после него следует первая атака в ШАХ
                                                                xO = myGlobalData.vPozicProtivnik15(m, 1)
                                                                ' Номер фигуры, которая выполняет 1-й ход решения 
                                                                xN = myGlobalData.vPozicProtivnik15(m, 2)
                                                                ' Номер фигуры, которая выполняет 2-й ход решения 
                                                                xR = myGlobalData.vPozicProtivnik15(m, 6)
                                                                ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XD второй ход!
                                                                xW = myGlobalData.vPozicProtivnik15(m, 7)
                                                                ' Номер фигуры, которая рубится под удар быстрее, чем выполняет XE второй ход !!! r-

                                                                xX = myGlobalData.vPozicProtivnik15(m, 3)
                                                                ' Координата хода

                                                                If Not ((xZ = xX) Or _
                                                                        (xQ = xX) Or _
                                                                        (xV = xX) Or _
                                                                        (xP = xX) Or _
                                                                        (xU = xX) Or _
                                                                        (f2.fAdvantage_prize_4Z(xR)) Or _
                                                                        (f2.fAdvantage_prize_4Z(xW))) Then

                                                                    ' Снимаем вторую фигуру (для проведения первого шаха)

                                                                    xS = 0
                                                                    ' xJ is the one of xH2 and xM2 that did not key this
                                                                    ' row.
                                                                    If xS = 0 Then
                                                                        If xB = xH2 Then
                                                                            xJ = xM2
                                                                            xS = 1
                                                                        End If
                                                                    End If
                                                                    If xS = 0 Then
                                                                        If xB = xM2 Then
                                                                            xJ = xH2
                                                                            xS = 1
                                                                        End If
                                                                    End If
                                                                    If xS = 1 Then
                                                                        If Not f2.fAdvantage_prize_4Z(xJ) Then
                                                                            xG = 0
                                                                            If xG = 0 Then
                                                                                ' xL is whichever of xO and xN is not xC; with no
                                                                                ' match, nothing is registered.
                                                                                If xO = xC Then
                                                                                    xL = xN
                                                                                    xG = 1
                                                                                End If
                                                                            End If
                                                                            If xG = 0 Then
                                                                                If xN = xC Then
                                                                                    xL = xO
                                                                                    xG = 1
                                                                                End If
                                                                            End If
                                                                            If xG = 1 Then
                                                                                ' Registers xY for the black side with code 10 and
                                                                                ' fourth argument 1; repeats arise the same way as
                                                                                ' in the white half.
                                                                                If Not f2.fAdvantage_prize_4Z(xL) Then

                                                                                    ' Последовательность выполнения шахов
                                                                                    ' c учетом того, что фигуры будут смещены фигурой, идущей на рокировку
                                                                                    '
                                                                                    ' 3 - 12
                                                                                    ' Плюс
                                                                                    ' 22 - 12 - 3
                                                                                    '
                                                                                    fMass3_Mass26(xY, -1, 10, 1, -1, -1, -1, -1)
                                                                                    ' 3 - 12

                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If

                                                                End If
                                                                '
                                                        End Select
                                                        '
                                                    Next
                                                    '
                                                End If
                                            End If

                                        End If
                                        '
                                End Select
                                '
                            Next
                            '
                        End If
                        '
                End Select
                '
            Next
            '
        Next

        '=============================================================================================================

    End Sub

    ''' <summary>
    ''' Builds eight templates from text resources. Then, for each pair of positions in the 24
    ''' tables, it picks the templates that fit the pair's orientation and board position and lays
    ''' them on vpole2. When a template is not blocked, it registers the template's C cell with code
    ''' 6. Templates 0 to 3 serve pairs whose positions differ by vSizePole2, and templates 4 to 7
    ''' serve pairs that differ by 1. The template's X and Y cells must also pass the side's f2
    ''' test.
    ''' </summary>
    Private Sub fFShablons1()
        '
        ' Поиск шаблонов
        '
        Dim b As Char
        Dim reader As StreamReader
        Dim tempFile As String
        Dim writer As StreamWriter
        Dim xB As String
        Dim xC As Integer
        Dim xD As Integer
        Dim xE As Integer
        Dim xF As Integer
        Dim xO As Integer
        Dim xP As Integer
        Dim xM As Integer
        Dim xN As Integer
        Dim Wt As Integer
        Dim pS As String
        Dim xJ As Integer
        Dim I As Integer
        Dim W As Integer
        Dim dK As Integer
        Dim Sh16 As Integer
        Dim xH As Integer
        '=============================================================================================================
        Dim vS1(7, 32) As Integer
        ' vS1 holds one template per first index (0 to 7). Slots 0 to 29 (up to vSmx) hold '$'
        ' offsets, and slots 30, 31 and 32 hold the X, Y and C offsets. vEmx (31) is the last slot
        ' checked for blocking marks, and vYmx (32) is the last slot scanned. vS1 is local, so
        ' every slot without a '$' stays 0, an offset that points at the anchor xC itself.
        Const vSmx As Integer = 29
        Const vEmx As Integer = 31
        Dim vX As Integer
        Dim vY As Integer
        Const vYmx As Integer = 32
        '- Центры выкладки шаблонов
        Dim v1 As Integer
        ' v1 is the character column of the template's centre and v2 its text row; every offset is
        ' measured from this point.
        Dim v2 As Integer
        '=============================================================================================================
        For Wt = 0 To 7
            '
            tempFile = IO.Path.GetTempFileName()
            ' The resource text goes to a fresh temp file and is read back line by line.
            ' GetTempFileName creates the file empty, and CreateText overwrites it.
            writer = System.IO.File.CreateText(tempFile)
            '
            If Wt = 0 Then
                ' Template Wt comes from resource S(Wt+1): S1 for template 0 through S8 for
                ' template 7.
                writer.WriteLine(My.Resources.S1)
            End If
            If Wt = 1 Then
                writer.WriteLine(My.Resources.S2)
            End If
            If Wt = 2 Then
                writer.WriteLine(My.Resources.S3)
            End If
            If Wt = 3 Then
                writer.WriteLine(My.Resources.S4)
            End If
            If Wt = 4 Then
                writer.WriteLine(My.Resources.S5)
            End If
            If Wt = 5 Then
                writer.WriteLine(My.Resources.S6)
            End If
            If Wt = 6 Then
                writer.WriteLine(My.Resources.S7)
            End If
            If Wt = 7 Then
                writer.WriteLine(My.Resources.S8)
            End If
            ' Closing the writer here flushes the text and releases the file before OpenText reads
            ' it below.
            writer.Close()
            '
            ' Определяет центр выкладки
            '
            If Wt = 0 Then v1 = 4 : v2 = 4
            ' Together with the Wt = 0 case, the centres (v1, v2) are: (4,4) for templates 0 and
            ' 4, (2,4) for 1 and 5, (4,2) for 2 and 6, and (2,2) for 3 and 7.
            If Wt = 1 Then v1 = 2 : v2 = 4
            If Wt = 2 Then v1 = 4 : v2 = 2
            If Wt = 3 Then v1 = 2 : v2 = 2
            '
            If Wt = 4 Then v1 = 4 : v2 = 4
            If Wt = 5 Then v1 = 2 : v2 = 4
            If Wt = 6 Then v1 = 4 : v2 = 2
            If Wt = 7 Then v1 = 2 : v2 = 2
            '
            vX = 0 : vY = 0
            ' vX counts the '$' cells stored so far and vY is the current text row; both restart
            ' for each template.
            reader = IO.File.OpenText(tempFile)
            pS = reader.ReadLine()
            ' In VB a string compared with vbNullString counts as equal both when it is Nothing
            ' and when it is empty. Reading therefore stops at end of file or at the first blank
            ' line. The newline added by WriteLine does not create an extra line to read.
            Do While pS <> vbNullString
                '
                I = pS.Length
                '
                For W = 0 To (I - 1)
                    '
                    b = pS.Substring(W, 1)
                    '
                    If b = "$" Then
                        ' Worked offset: with centre (4,4), a '$' at character 6 of text row 1
                        ' gives (1-4)*vSizePole2 + (6-4) = -3*vSizePole2 + 2, treating the board
                        ' as rows of vSizePole2 cells. Only the first 30 '$' cells are kept; any
                        ' later ones are skipped.
                        If ((vX >= 0) And (vX <= vSmx)) Then
                            vS1(Wt, vX) = ((vY - v2) * vSizePole2) + (W - v1)
                            vX += 1
                        End If
                    End If
                    ' X, Y and C each own one slot. If a letter appears more than once, its last
                    ' occurrence wins; if it is missing, its slot stays 0.
                    If b = "X" Then vS1(Wt, vSmx + 1) = ((vY - v2) * vSizePole2) + (W - v1)
                    If b = "Y" Then vS1(Wt, vSmx + 2) = ((vY - v2) * vSizePole2) + (W - v1)
                    If b = "C" Then vS1(Wt, vSmx + 3) = ((vY - v2) * vSizePole2) + (W - v1)
                    '
                Next
                ' vY advances once per text line, even for lines with no marks, so row offsets
                ' follow the layout of the resource text.
                vY += 1
                pS = reader.ReadLine()
                '
            Loop
            reader.Close()
            ' The temp file is only a channel for the resource text and is removed as soon as its
            ' template has been parsed.
            IO.File.Delete(tempFile)
            '
        Next
        '=============================================================================================================
        '
        ' За Белых
        '
        If Igrok = "0" Then
            ' The white half runs only when the unqualified Igrok equals "0". Each 24 row gives
            ' two positions, xJ (column 2) and xH (column 3); dK is their distance and xC the
            ' smaller of the two, the anchor that templates are laid from.
            For I = 0 To (myGlobalData.vNumPozicIgrok24 - 1)
                '
                xJ = myGlobalData.vPozicIgrok24(I, 2)
                xH = myGlobalData.vPozicIgrok24(I, 3)
                '
                dK = Math.Abs(xJ - xH)
                ' When xJ equals xH, neither branch assigns, so xC keeps an earlier value. dK is
                ' then 0, so no template is chosen below and that value is never used for a board
                ' lookup.
                If xJ < xH Then xC = xJ
                If xJ > xH Then xC = xH
                '
                f.fRez_N(vSizePole2, xC)
                ' Sh16 and Wt take the two values f exposes after fRez_N on xC. Wt, the template
                ' loop counter earlier, is reused here. The lower bounds tested below (4 or 2)
                ' equal each template's v1 for Sh16 and its v2 for Wt.
                Sh16 = f.i : Wt = f.j
                '
                For W = 0 To 3
                    '
                    xD = 0
                    ' Pairs whose positions differ by vSizePole2 try templates 0 to 3. Example: xJ
                    ' = 40 and xH = 40 + vSizePole2 give dK = vSizePole2 and xC = 40.
                    If dK = vSizePole2 Then
                        If W = 0 Then
                            ' Each template has its own window for Sh16 and Wt, keeping the anchor
                            ' a set margin from the edges. Template 0, for example, needs 4 <=
                            ' Sh16 <= vSizePole2-3 and 4 <= Wt <= vSizePole2-4. Each W tests one
                            ' template, so several templates can fit the same pair.
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 3) And (Wt >= 4) And (Wt <= vSizePole2 - 4)) Then
                                xD = 1 : xM = 0
                            End If
                        End If
                        If W = 1 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 5) And (Wt >= 4) And (Wt <= vSizePole2 - 4)) Then
                                xD = 1 : xM = 1
                            End If
                        End If
                        If W = 2 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 3) And (Wt >= 2) And (Wt <= vSizePole2 - 6)) Then
                                xD = 1 : xM = 2
                            End If
                        End If
                        If W = 3 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 5) And (Wt >= 2) And (Wt <= vSizePole2 - 6)) Then
                                xD = 1 : xM = 3
                            End If
                        End If
                    End If
                    '
                    If dK = 1 Then
                        ' Pairs whose positions differ by 1 use templates 4 to 7. Their upper
                        ' margins are swapped compared with templates 0 to 3: vSizePole2-4 or -6
                        ' for Sh16, and vSizePole2-3 or -5 for Wt.
                        If W = 0 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 4) And (Wt >= 4) And (Wt <= vSizePole2 - 3)) Then
                                xD = 1 : xM = 4
                            End If
                        End If
                        If W = 1 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 6) And (Wt >= 4) And (Wt <= vSizePole2 - 3)) Then
                                xD = 1 : xM = 5
                            End If
                        End If
                        If W = 2 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 4) And (Wt >= 2) And (Wt <= vSizePole2 - 5)) Then
                                xD = 1 : xM = 6
                            End If
                        End If
                        If W = 3 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 6) And (Wt >= 2) And (Wt <= vSizePole2 - 5)) Then
                                xD = 1 : xM = 7
                            End If
                        End If
                    End If
                    '
                    If xD = 1 Then
                        '
                        xE = 0 : xO = -1 : vX = 0
                        ' Scans slots 0 to 32 of template xM laid at xC. A Protivnik mark on any
                        ' of slots 0 to 31 (the '$', X and Y cells) rejects the template. Slot 32,
                        ' the C cell, must hold neither Igrok nor Protivnik, and then it becomes
                        ' the candidate xO.
                        Do
                            xP = vS1(xM, vX) + xC
                            f.fRez_N(vSizePole2, xP)
                            ' xB holds the vpole2 entry at the indices f exposes after fRez_N on
                            ' xP; it is compared as a string with the Igrok and Protivnik marks.
                            xB = vpole2(f.j, f.i)
                            If ((vX >= 0) And (vX <= vEmx)) Then
                                If (xB = Protivnik) Then xE = 1 : Exit Do
                            End If
                            ' The loop reaches vX = 32 only if no Protivnik mark was met in slots
                            ' 0 to 31, because such a mark exits the loop.
                            If vX = (vEmx + 1) Then
                                If ((xB = Protivnik) Or (xB = Igrok)) Then xE = 1 : Exit Do
                                xO = xP
                            End If
                            vX += 1
                        Loop Until vX > vYmx
                        ' xO stays -1 unless the scan reached the C slot and found no mark there,
                        ' so this test also rejects a C position below 0.
                        If ((xE = 0) And (xO >= 0)) Then
                            ' xN and xF are the template's X and Y positions at this anchor. Both
                            ' must satisfy f2.fNotToLoseAdvantage with xJ and the fixed arguments
                            ' -1 and 0 before xO is passed with code 6 and fourth argument 2.
                            xN = vS1(xM, vSmx + 1) + xC
                            xF = vS1(xM, vSmx + 2) + xC
                            If (f2.fNotToLoseAdvantage(xN, xJ, -1, 0) And f2.fNotToLoseAdvantage(xF, xJ, -1, 0)) Then
                                fMass3_Mass26(xO, -1, 6, 2, -1, -1, -1, -1)
                            End If
                        End If
                        '
                    End If
                    '
                Next
                '
            Next
        End If

        '
        ' За Чёрных, если режимы идентичны
        '
        If Protivnik = "0" Then
            ' Black half: it runs only when Protivnik equals "0" and reads the Protivnik 24 table.
            ' It rejects a template on an Igrok mark instead of a Protivnik one, and it requires
            ' fAdvantage_prize to be false for both the X and the Y cell.
            For I = 0 To (myGlobalData.vNumPozicProtivnik24 - 1)
                '
                xJ = myGlobalData.vPozicProtivnik24(I, 2)
                xH = myGlobalData.vPozicProtivnik24(I, 3)
                '
                dK = Math.Abs(xJ - xH)
                If xJ < xH Then xC = xJ
                If xJ > xH Then xC = xH
                '
                f.fRez_N(vSizePole2, xC)
                Sh16 = f.i : Wt = f.j
                '
                For W = 0 To 3
                    '
                    xD = 0
                    If dK = vSizePole2 Then
                        If W = 0 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 3) And (Wt >= 4) And (Wt <= vSizePole2 - 4)) Then
                                xD = 1 : xM = 0
                            End If
                        End If
                        If W = 1 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 5) And (Wt >= 4) And (Wt <= vSizePole2 - 4)) Then
                                xD = 1 : xM = 1
                            End If
                        End If
                        If W = 2 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 3) And (Wt >= 2) And (Wt <= vSizePole2 - 6)) Then
                                xD = 1 : xM = 2
                            End If
                        End If
                        If W = 3 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 5) And (Wt >= 2) And (Wt <= vSizePole2 - 6)) Then
                                xD = 1 : xM = 3
                            End If
                        End If
                    End If
                    '
                    If dK = 1 Then
                        If W = 0 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 4) And (Wt >= 4) And (Wt <= vSizePole2 - 3)) Then
                                xD = 1 : xM = 4
                            End If
                        End If
                        If W = 1 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 6) And (Wt >= 4) And (Wt <= vSizePole2 - 3)) Then
                                xD = 1 : xM = 5
                            End If
                        End If
                        If W = 2 Then
                            If ((Sh16 >= 4) And (Sh16 <= vSizePole2 - 4) And (Wt >= 2) And (Wt <= vSizePole2 - 5)) Then
                                xD = 1 : xM = 6
                            End If
                        End If
                        If W = 3 Then
                            If ((Sh16 >= 2) And (Sh16 <= vSizePole2 - 6) And (Wt >= 2) And (Wt <= vSizePole2 - 5)) Then
                                xD = 1 : xM = 7
                            End If
                        End If
                    End If
                    '
                    If xD = 1 Then
                        '
                        xE = 0 : xO = -1 : vX = 0
                        Do
                            xP = vS1(xM, vX) + xC
                            f.fRez_N(vSizePole2, xP)
                            xB = vpole2(f.j, f.i)
                            If ((vX >= 0) And (vX <= vEmx)) Then
                                ' The blocking mark for slots 0 to 31 is Igrok here. The C slot
                                ' test below is unchanged, so the C cell must still be free of
                                ' both marks.
                                If (xB = Igrok) Then xE = 1 : Exit Do
                            End If
                            If vX = (vEmx + 1) Then
                                If ((xB = Protivnik) Or (xB = Igrok)) Then xE = 1 : Exit Do
                                xO = xP
                            End If
                            vX += 1
                        Loop Until vX > vYmx
                        If ((xE = 0) And (xO >= 0)) Then
                            xN = vS1(xM, vSmx + 1) + xC
                            xF = vS1(xM, vSmx + 2) + xC
                            ' And, not AndAlso, so both fAdvantage_prize calls always run. The
                            ' template passes only when both return false, and then xO goes to
                            ' fMass3_Mass26 with code 6 and fourth argument 1.
                            If (Not f2.fAdvantage_prize(xN, xJ, -1, 0) And Not f2.fAdvantage_prize(xF, xJ, -1, 0)) Then
                                fMass3_Mass26(xO, -1, 6, 1, -1, -1, -1, -1)
                            End If
                        End If
                        '
                    End If
                    '
                Next
                '
            Next
        End If
        '
    End Sub


End Class
