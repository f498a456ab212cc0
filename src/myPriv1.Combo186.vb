' Searches shared position tables for a value, held in vVist11, that passes a chain of linked row
' lookups; on the first success it stores that value in vPozicIgrok, sets vFlag3 to 1 and returns.
' The argument n picks the table family: 2 walks the vPozicIgrok20/13/24/27 tables and filters
' with f2.fAdvantage_loss, while 1 walks the vPozicProtivnik tables, filters with
' f2.fAdvantage_prize_4Z and adds two more final checks. Each nested loop takes the values left
' over from the level above and looks for a row whose column 0 is one of them. The tables, their
' row counts, Igrok and f2 are class state that must be filled before the call; among class
' members, only vPozicIgrok and vFlag3 are assigned here.
Partial Public Class myPriv1

    ''' <summary>
    ''' The result depends on search order: the first row of the outer table (then of each inner
    ''' table) that satisfies every test wins. If nothing matches, or n is neither 1 nor 2, the
    ''' method returns without touching vPozicIgrok or vFlag3, so callers must read vFlag3 in light
    ''' of the value it had before the call.
    ''' </summary>
    Private Sub fCombo186(ByVal n As Integer)

        Dim vVist11 As Integer

        ' vVist22 is reused as the column-0 key of whichever row the current loop is on. Each loop
        ' reloads it before reading it, so the reuse holds only as long as no code after an inner
        ' loop reads vVist22 expecting the outer row's value.
        Dim vVist22 As Integer
        Dim vVist33 As Integer
        Dim vVist1 As Integer
        Dim vVist2 As Integer
        Dim vVist3 As Integer
        Dim vVist7 As Integer
        Dim vVist4 As Integer
        Dim vVist5 As Integer
        Dim vVist6 As Integer
        Dim vVist71 As Integer
        Dim vVist72 As Integer
        Dim vVist8 As Integer
        Dim vVist9 As Integer
        Dim vVist10 As Integer
        Dim vVist12 As Integer
        Dim vVist13 As Integer
        Dim vVist14 As Integer
        Dim vVist15 As Integer
        Dim vVist16 As Integer
        Dim vVist17 As Integer
        Dim vVist18 As Integer
        Dim vVist19 As Integer
        Dim vVist20 As Integer
        Dim vVist21 As Integer
        Dim vVist23 As Integer
        Dim vVist24 As Integer
        Dim vVist25 As Integer
        Dim vVist26 As Integer
        Dim vVist27 As Integer
        Dim vVist28 As Integer
        Dim vNN3 As Integer
        Dim vNN4 As Integer
        Dim vNN5 As Integer
        Dim vNN6 As Integer
        Dim vNN7 As Integer
        Dim vNN8 As Integer
        Dim vNN11 As Integer
        Dim vIsxod1 As Integer
        Dim vIsxod2 As Integer
        Dim vIsxod3 As Integer
        Dim vIsxod4 As Integer

        ' bIsxod1 serves the table-13 and table-24 loops, and bIsxod2 serves the table-27 and
        ' second table-20 loops. Each loop rewrites its flag on every row, so a stale True from an
        ' inner loop is never seen by an outer test.
        Dim bIsxod1 As Boolean
        Dim bIsxod2 As Boolean
        Dim vCicle1 As Integer
        Dim vCicle2 As Integer
        Dim vCicle3 As Integer
        Dim vCicle4 As Integer
        Dim vCicle5 As Integer

        ' Branch for n = 2, which uses the vPozicIgrok tables. It is an independent If, so with n
        ' = 2 the n = 1 block below does not run.
        If n = 2 Then

            ' The bound is the row count minus one, so a count of 0 gives For 0 To -1 and the loop
            ' body never runs.
            For vCicle1 = 0 To (vNumPozicIgrok20 - 1)

                ' Of this row, only columns 0 and 1 (vVist11, vVist1) are read again below;
                ' vVist11 is the candidate that is finally stored.
                vVist11 = vPozicIgrok20(vCicle1, 0)
                vVist1 = vPozicIgrok20(vCicle1, 1)
                vVist2 = vPozicIgrok20(vCicle1, 3)
                vVist3 = vPozicIgrok20(vCicle1, 4)
                vVist4 = vPozicIgrok20(vCicle1, 5)

                ' VB's And does not short-circuit, so both f2 calls run for every row even when
                ' the first returns False. Any f2 call with side effects therefore runs regardless
                ' of the outcome.
                If f2.fPosRoundPos(vVist11, vVist1) = True And f2.fAdvantage_loss(vVist1) = False Then

                    ' Looks for table-13 rows that contain the candidate in column 0, 3, 4 or 5.
                    For vCicle2 = 0 To (vNumPozicIgrok13 - 1)

                        vVist22 = vPozicIgrok13(vCicle2, 0)
                        vVist5 = vPozicIgrok13(vCicle2, 3)
                        vVist6 = vPozicIgrok13(vCicle2, 4)
                        vVist7 = vPozicIgrok13(vCicle2, 5)

                        ' A Case list matches if vVist11 equals any of the listed values. For
                        ' example, with row values 12, 17, 21, 26 and vVist11 = 21, the row is
                        ' taken.
                        Select Case vVist11
                            Case vVist22, vVist5, vVist6, vVist7
                                bIsxod1 = True
                            Case Else
                                bIsxod1 = False
                        End Select

                        If bIsxod1 = True Then

                            ' vVist33, vVist71, vVist72 and vVist8 repeat columns 0, 3, 4 and 5
                            ' already read above. The test that follows reads only columns 8 and
                            ' 9.
                            vVist33 = vPozicIgrok13(vCicle2, 0)
                            vVist71 = vPozicIgrok13(vCicle2, 3)
                            vVist72 = vPozicIgrok13(vCicle2, 4)
                            vVist8 = vPozicIgrok13(vCicle2, 5)
                            vVist9 = vPozicIgrok13(vCicle2, 8)
                            vVist10 = vPozicIgrok13(vCicle2, 9)

                            ' Both column-8 and column-9 values must pass the filter before the
                            ' row's other three members are used.
                            If f2.fAdvantage_loss(vVist9) = False And f2.fAdvantage_loss(vVist10) = False Then

                                ' Because the Select Case above already matched, one of the four
                                ' lines below always sets vIsxod1 to 1.
                                vIsxod1 = 0
                                ' The chain removes the candidate from the row's four values and
                                ' keeps the other three in vNN3–vNN5. Example: row (12, 17, 21,
                                ' 26) with vVist11 = 21 gives vNN3 = 12, vNN4 = 17, vNN5 = 26. If
                                ' the candidate appears twice, only the first match is removed, so
                                ' a duplicate of it stays among vNN3–vNN5.
                                If vIsxod1 = 0 Then If vVist11 = vVist22 Then vNN3 = vVist5 : vNN4 = vVist6 : vNN5 = vVist7 : vIsxod1 = 1
                                If vIsxod1 = 0 Then If vVist11 = vVist5 Then vNN3 = vVist22 : vNN4 = vVist6 : vNN5 = vVist7 : vIsxod1 = 1
                                If vIsxod1 = 0 Then If vVist11 = vVist6 Then vNN3 = vVist22 : vNN4 = vVist5 : vNN5 = vVist7 : vIsxod1 = 1
                                If vIsxod1 = 0 Then If vVist11 = vVist7 Then vNN3 = vVist22 : vNN4 = vVist5 : vNN5 = vVist6 : vIsxod1 = 1

                                If vIsxod1 = 1 Then

                                    If 1 = 1 Then
                                        ' Looks for table-24 rows whose column 0 is one of the
                                        ' three remaining values.
                                        For vCicle3 = 0 To (vNumPozicIgrok24 - 1)
                                            vVist22 = vPozicIgrok24(vCicle3, 0)
                                            Select Case vVist22
                                                Case vNN3, vNN4, vNN5
                                                    bIsxod1 = True
                                                Case Else
                                                    bIsxod1 = False
                                            End Select
                                            If bIsxod1 = True Then
                                                ' Column 1 and columns 4 and 5 are filtered in the
                                                ' test below, and columns 4 and 5 must also differ
                                                ' from vVist1. Columns 2 and 3 (vVist15, vVist16)
                                                ' are kept for the table-27 pair comparison.
                                                vVist12 = vPozicIgrok24(vCicle3, 1)
                                                vVist13 = vPozicIgrok24(vCicle3, 4)
                                                vVist14 = vPozicIgrok24(vCicle3, 5)
                                                vVist15 = vPozicIgrok24(vCicle3, 2)
                                                vVist16 = vPozicIgrok24(vCicle3, 3)
                                                vVist17 = vPozicIgrok24(vCicle3, 0)

                                                ' Смотрим, чтобы не мешала дама
                                                If (vVist1 <> vVist13) And (vVist1 <> vVist14) And f2.fAdvantage_loss(vVist12) = False And f2.fAdvantage_loss(vVist13) = False And f2.fAdvantage_loss(vVist14) = False Then

                                                    ' As at the previous level, the Select Case
                                                    ' guarantees a match here, so vIsxod2 always becomes
                                                    ' 1.
                                                    vIsxod2 = 0
                                                    ' The matched value is dropped and the other two are
                                                    ' kept. Example: vNN3 = 12, vNN4 = 17, vNN5 = 26 and
                                                    ' key 17 give vNN6 = 12, vNN7 = 26.
                                                    If vIsxod2 = 0 Then If vVist22 = vNN3 Then vNN6 = vNN4 : vNN7 = vNN5 : vIsxod2 = 1
                                                    If vIsxod2 = 0 Then If vVist22 = vNN4 Then vNN6 = vNN3 : vNN7 = vNN5 : vIsxod2 = 1
                                                    If vIsxod2 = 0 Then If vVist22 = vNN5 Then vNN6 = vNN3 : vNN7 = vNN4 : vIsxod2 = 1

                                                    If vIsxod2 = 1 Then

                                                        If 1 = 1 Then
                                                            ' Looks for table-27 rows whose column 0 is one of
                                                            ' the two values left from the table-24 step.
                                                            For vCicle4 = 0 To (vNumPozicIgrok27 - 1)

                                                                vVist22 = vPozicIgrok27(vCicle4, 0)
                                                                Select Case vVist22
                                                                    Case vNN6, vNN7
                                                                        bIsxod2 = True
                                                                    Case Else
                                                                        bIsxod2 = False
                                                                End Select

                                                                If bIsxod2 = True Then

                                                                    ' Columns 1 and 2 (vVist19, vVist20) become the keys
                                                                    ' for the final table-20 search, and columns 3 and 4
                                                                    ' form a pair compared against the table-24 row.
                                                                    vVist18 = vPozicIgrok27(vCicle4, 0)
                                                                    vVist19 = vPozicIgrok27(vCicle4, 1)
                                                                    vVist20 = vPozicIgrok27(vCicle4, 2)
                                                                    vVist21 = vPozicIgrok27(vCicle4, 3)
                                                                    vVist23 = vPozicIgrok27(vCicle4, 4)

                                                                    ' The pair test is order-independent: (5, 9) against
                                                                    ' (9, 5) counts as equal. Only rows whose pair
                                                                    ' differs from the table-24 row's columns 2 and 3
                                                                    ' reach the Else branch.
                                                                    If (vVist21 = vVist15 And vVist23 = vVist16) Or (vVist21 = vVist16 And vVist23 = vVist15) Then

                                                                    Else

                                                                        If 1 = 1 Then
                                                                            vIsxod3 = 0
                                                                            ' The one value not matched by this row's key is
                                                                            ' kept in vNN8. Example: vNN6 = 12, vNN7 = 26 and
                                                                            ' key 26 give vNN8 = 12.
                                                                            If vIsxod3 = 0 Then If vVist22 = vNN6 Then vNN8 = vNN7 : vIsxod3 = 1
                                                                            If vIsxod3 = 0 Then If vVist22 = vNN7 Then vNN8 = vNN6 : vIsxod3 = 1

                                                                            If vIsxod3 = 1 Then

                                                                                ' Проверяем первое угрожаемое знач
                                                                                If f2.fAdvantage_loss(vNN8) = False Then

                                                                                    ' Makes a second pass over table 20, independent of
                                                                                    ' the outer loop's position, and looks for rows
                                                                                    ' whose column 0 is column 1 or 2 of the current
                                                                                    ' table-27 row.
                                                                                    For vCicle5 = 0 To (vNumPozicIgrok20 - 1)

                                                                                        vVist22 = vPozicIgrok20(vCicle5, 0)
                                                                                        Select Case vVist22
                                                                                            Case vVist19, vVist20
                                                                                                bIsxod2 = True
                                                                                            Case Else
                                                                                                bIsxod2 = False
                                                                                        End Select

                                                                                        If bIsxod2 = True Then

                                                                                            ' Of these, only columns 0 and 1 are tested below.
                                                                                            vVist24 = vPozicIgrok20(vCicle5, 0)
                                                                                            vVist25 = vPozicIgrok20(vCicle5, 1)
                                                                                            vVist26 = vPozicIgrok20(vCicle5, 3)
                                                                                            vVist27 = vPozicIgrok20(vCicle5, 4)
                                                                                            vVist28 = vPozicIgrok20(vCicle5, 5)

                                                                                            ' Skips the row that pairs the candidate with vVist1
                                                                                            ' in either order, so the outer table-20 row cannot
                                                                                            ' also serve as its own confirming row.
                                                                                            If (vVist24 = vVist11 And vVist25 = vVist1) Or (vVist24 = vVist1 And vVist25 = vVist11) Then

                                                                                            Else
                                                                                                ' Проверяем, чтобы пол(ное) поле не выходило под бой
                                                                                                If f2.fPosRoundPos(vVist24, vVist25) = True And f2.fAdvantage_loss(vVist25) = False Then
                                                                                                    ' Пол(ное) рождает отд(ельно)-угрожаемое поле
                                                                                                    vIsxod4 = 0
                                                                                                    ' vNN11 is whichever of vVist19 and vVist20 was not
                                                                                                    ' this row's key. If the two are equal, the first
                                                                                                    ' line matches and vNN11 equals the key.
                                                                                                    If vIsxod4 = 0 Then If vVist22 = vVist19 Then vNN11 = vVist20 : vIsxod4 = 1
                                                                                                    ' The accept test below needs
                                                                                                    ' f2.fCourseIsResolved_2(vVist11, n) to be True, and
                                                                                                    ' Igrok to be either "0" or "+". With "+",
                                                                                                    ' f2.fCheck_DangerousCagesAtDagger(vVist11) must
                                                                                                    ' also be False, and any other Igrok value rejects
                                                                                                    ' the candidate. On acceptance the method exits
                                                                                                    ' immediately, so later rows are never examined.
                                                                                                    If vIsxod4 = 0 Then If vVist22 = vVist20 Then vNN11 = vVist19 : vIsxod4 = 1
                                                                                                    ' Проверяем очередное отд(ельно)-угрожаемое поле
                                                                                                    If vIsxod4 = 1 Then
                                                                                                        ' Проверяем, чтобы отд(ельно)-угрожаемое поле не вставало под бой
                                                                                                        If f2.fAdvantage_loss(vNN11) = False Then

                                                                                                            ' Избавляюсь от повторов
                                                                                                            If f2.fCourseIsResolved_2(vVist11, n) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vVist11) = False) Or Igrok = "0") Then vPozicIgrok = vVist11 : vFlag3 = 1 : Exit Sub

                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next


                                                                                End If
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
                            End If

                        End If
                    Next

                End If
            Next
        End If

        ' Branch for n = 1. It mirrors the n = 2 search step by step over the vPozicProtivnik
        ' tables, and filters with f2.fAdvantage_prize_4Z in place of f2.fAdvantage_loss. The
        ' found value is still written to vPozicIgrok.
        If n = 1 Then

            ' An empty table (count 0) skips the whole branch.
            For vCicle1 = 0 To (vNumPozicProtivnik20 - 1)

                vVist11 = vPozicProtivnik20(vCicle1, 0)
                vVist1 = vPozicProtivnik20(vCicle1, 1)
                vVist2 = vPozicProtivnik20(vCicle1, 3)
                vVist3 = vPozicProtivnik20(vCicle1, 4)
                vVist4 = vPozicProtivnik20(vCicle1, 5)

                ' Same start condition as the n = 2 branch, with the prize filter on column 1.
                If f2.fPosRoundPos(vVist11, vVist1) = True And f2.fAdvantage_prize_4Z(vVist1) = False Then

                    For vCicle2 = 0 To (vNumPozicProtivnik13 - 1)

                        vVist22 = vPozicProtivnik13(vCicle2, 0)
                        vVist5 = vPozicProtivnik13(vCicle2, 3)
                        vVist6 = vPozicProtivnik13(vCicle2, 4)
                        vVist7 = vPozicProtivnik13(vCicle2, 5)

                        ' Matches the candidate against columns 0, 3, 4 and 5 of each table-13
                        ' row, exactly as in the n = 2 branch.
                        Select Case vVist11
                            Case vVist22, vVist5, vVist6, vVist7
                                bIsxod1 = True
                            Case Else
                                bIsxod1 = False
                        End Select

                        If bIsxod1 = True Then

                            vVist33 = vPozicProtivnik13(vCicle2, 0)
                            vVist71 = vPozicProtivnik13(vCicle2, 3)
                            vVist72 = vPozicProtivnik13(vCicle2, 4)
                            vVist8 = vPozicProtivnik13(vCicle2, 5)
                            vVist9 = vPozicProtivnik13(vCicle2, 8)
                            vVist10 = vPozicProtivnik13(vCicle2, 9)

                            ' The two filtered values come from columns 8 and 9 of the table-13
                            ' row.
                            If f2.fAdvantage_prize_4Z(vVist9) = False And f2.fAdvantage_prize_4Z(vVist10) = False Then

                                vIsxod1 = 0
                                ' Yields the three row values other than the candidate. A repeated
                                ' candidate value is removed only once.
                                If vIsxod1 = 0 Then If vVist11 = vVist22 Then vNN3 = vVist5 : vNN4 = vVist6 : vNN5 = vVist7 : vIsxod1 = 1
                                If vIsxod1 = 0 Then If vVist11 = vVist5 Then vNN3 = vVist22 : vNN4 = vVist6 : vNN5 = vVist7 : vIsxod1 = 1
                                If vIsxod1 = 0 Then If vVist11 = vVist6 Then vNN3 = vVist22 : vNN4 = vVist5 : vNN5 = vVist7 : vIsxod1 = 1
                                If vIsxod1 = 0 Then If vVist11 = vVist7 Then vNN3 = vVist22 : vNN4 = vVist5 : vNN5 = vVist6 : vIsxod1 = 1

                                If vIsxod1 = 1 Then

                                    If 1 = 1 Then
                                        ' Table-24 rows are keyed on any of vNN3–vNN5.
                                        For vCicle3 = 0 To (vNumPozicProtivnik24 - 1)
                                            vVist22 = vPozicProtivnik24(vCicle3, 0)
                                            Select Case vVist22
                                                Case vNN3, vNN4, vNN5
                                                    bIsxod1 = True
                                                Case Else
                                                    bIsxod1 = False
                                            End Select
                                            If bIsxod1 = True Then
                                                vVist12 = vPozicProtivnik24(vCicle3, 1)
                                                vVist13 = vPozicProtivnik24(vCicle3, 4)
                                                vVist14 = vPozicProtivnik24(vCicle3, 5)
                                                vVist15 = vPozicProtivnik24(vCicle3, 2)
                                                vVist16 = vPozicProtivnik24(vCicle3, 3)
                                                vVist17 = vPozicProtivnik24(vCicle3, 0)

                                                ' Смотрим, чтобы не мешала дама
                                                If (vVist1 <> vVist13) And (vVist1 <> vVist14) And f2.fAdvantage_prize_4Z(vVist12) = False And f2.fAdvantage_prize_4Z(vVist13) = False And f2.fAdvantage_prize_4Z(vVist14) = False Then

                                                    ' The Select Case guarantees one of the three lines
                                                    ' below sets vIsxod2.
                                                    vIsxod2 = 0
                                                    If vIsxod2 = 0 Then If vVist22 = vNN3 Then vNN6 = vNN4 : vNN7 = vNN5 : vIsxod2 = 1
                                                    If vIsxod2 = 0 Then If vVist22 = vNN4 Then vNN6 = vNN3 : vNN7 = vNN5 : vIsxod2 = 1
                                                    If vIsxod2 = 0 Then If vVist22 = vNN5 Then vNN6 = vNN3 : vNN7 = vNN4 : vIsxod2 = 1

                                                    If vIsxod2 = 1 Then

                                                        If 1 = 1 Then
                                                            ' Table-27 rows are keyed on vNN6 or vNN7.
                                                            For vCicle4 = 0 To (vNumPozicProtivnik27 - 1)

                                                                vVist22 = vPozicProtivnik27(vCicle4, 0)
                                                                Select Case vVist22
                                                                    Case vNN6, vNN7
                                                                        bIsxod2 = True
                                                                    Case Else
                                                                        bIsxod2 = False
                                                                End Select

                                                                If bIsxod2 = True Then

                                                                    vVist18 = vPozicProtivnik27(vCicle4, 0)
                                                                    vVist19 = vPozicProtivnik27(vCicle4, 1)
                                                                    vVist20 = vPozicProtivnik27(vCicle4, 2)
                                                                    vVist21 = vPozicProtivnik27(vCicle4, 3)
                                                                    vVist23 = vPozicProtivnik27(vCicle4, 4)

                                                                    ' Rows whose columns 3 and 4 equal the table-24
                                                                    ' row's columns 2 and 3 in either order are passed
                                                                    ' over.
                                                                    If (vVist21 = vVist15 And vVist23 = vVist16) Or (vVist21 = vVist16 And vVist23 = vVist15) Then

                                                                    Else

                                                                        If 1 = 1 Then
                                                                            vIsxod3 = 0
                                                                            ' vNN8 is the remaining one of vNN6 and vNN7, and it
                                                                            ' must pass the prize filter before the final
                                                                            ' search.
                                                                            If vIsxod3 = 0 Then If vVist22 = vNN6 Then vNN8 = vNN7 : vIsxod3 = 1
                                                                            If vIsxod3 = 0 Then If vVist22 = vNN7 Then vNN8 = vNN6 : vIsxod3 = 1

                                                                            If vIsxod3 = 1 Then

                                                                                ' Проверяем первое угрожаемое знач
                                                                                If f2.fAdvantage_prize_4Z(vNN8) = False Then

                                                                                    ' Second pass over the opponent table 20, keyed on
                                                                                    ' the table-27 row's columns 1 and 2.
                                                                                    For vCicle5 = 0 To (vNumPozicProtivnik20 - 1)

                                                                                        vVist22 = vPozicProtivnik20(vCicle5, 0)
                                                                                        Select Case vVist22
                                                                                            Case vVist19, vVist20
                                                                                                bIsxod2 = True
                                                                                            Case Else
                                                                                                bIsxod2 = False
                                                                                        End Select

                                                                                        If bIsxod2 = True Then

                                                                                            vVist24 = vPozicProtivnik20(vCicle5, 0)
                                                                                            vVist25 = vPozicProtivnik20(vCicle5, 1)
                                                                                            vVist26 = vPozicProtivnik20(vCicle5, 3)
                                                                                            vVist27 = vPozicProtivnik20(vCicle5, 4)
                                                                                            vVist28 = vPozicProtivnik20(vCicle5, 5)

                                                                                            ' The outer table-20 row, with its two values in
                                                                                            ' either order, is excluded again here.
                                                                                            If (vVist24 = vVist11 And vVist25 = vVist1) Or (vVist24 = vVist1 And vVist25 = vVist11) Then

                                                                                            Else
                                                                                                ' Проверяем, чтобы пол(ное) поле не выходило под бой
                                                                                                If f2.fPosRoundPos(vVist24, vVist25) = True And f2.fAdvantage_prize_4Z(vVist25) = False Then
                                                                                                    ' Пол(ное) рождает отд(ельно)-угрожаемое поле
                                                                                                    vIsxod4 = 0
                                                                                                    ' Besides the n = 2 checks, acceptance here also
                                                                                                    ' needs f2.fCourseIsResolved_2(vVist11, 2) to be
                                                                                                    ' True and f2.fCheck_2(vVist24, vVist12, 1) to be
                                                                                                    ' False. That last check ties the confirming
                                                                                                    ' table-20 row's column 0 to the table-24 row's
                                                                                                    ' column 1. Because And evaluates every operand, all
                                                                                                    ' of these f2 calls run for each row that reaches
                                                                                                    ' this point.
                                                                                                    If vIsxod4 = 0 Then If vVist22 = vVist19 Then vNN11 = vVist20 : vIsxod4 = 1
                                                                                                    If vIsxod4 = 0 Then If vVist22 = vVist20 Then vNN11 = vVist19 : vIsxod4 = 1
                                                                                                    ' Проверяем очередное отд(ельно)-угрожаемое поле
                                                                                                    If vIsxod4 = 1 Then
                                                                                                        ' Проверяем, чтобы отд(ельно)-угрожаемое поле не вставало под бой
                                                                                                        If f2.fAdvantage_prize_4Z(vNN11) = False Then

                                                                                                            ' Избавляюсь от повторов
                                                                                                            If f2.fCourseIsResolved_2(vVist11, n) = True And f2.fCourseIsResolved_2(vVist11, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(vVist11) = False) Or Igrok = "0") And f2.fCheck_2(vVist24, vVist12, 1) = False Then vPozicIgrok = vVist11 : vFlag3 = 1 : Exit Sub

                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Next


                                                                                End If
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
                            End If

                        End If
                    Next

                End If
            Next
        End If
    End Sub

End Class
