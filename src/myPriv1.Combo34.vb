' Searches the square board vpole2 for a move by matching four fixed cell patterns around stones
' already on it. A found cell goes into vPozicIgrok, with vFlag3 set to 1. First, each of four
' text resources becomes a row of fifteen cell-index offsets in Shablon. Then, for n = 2 with
' Igrok "+", rule sets for VektorSeli 0 to 3 are tried around own stones; for n = 1 with Protivnik
' "+", one rule is tried around opponent stones. Cells are row-major indices that f.fRez_N splits
' into f.i and f.j before vpole2 is read, and the first accepted cell ends the call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class myPriv1

    Private Sub fCombo34(ByVal n As Integer)
        'не результативно

        Dim vvv, i As Integer
        Dim X As String
        Dim Z As Char
        Dim Name_file, Str As String
        Dim inp As System.IO.StreamReader
        Dim out_ As System.IO.StreamWriter
        Dim vCount As Integer
        Dim flag_3_4 As Integer
        Dim flag_1_2 As Integer
        Dim flag2 As Integer

        ' Each pattern has 15 slots, and the letter read decides the slot: M V T Z X Y O fill 0 to
        ' 6, '$' fills 7 and 8, 'P' fills 9 and 10, and R E B N fill 11 to 14.
        Const NumShablon As Integer = 15
        Const NumLine As Integer = 4
        ' Shablon is local, so it starts at zero on every call; a letter absent from a resource
        ' leaves its slot at offset 0, which points at the anchor cell itself.
        Dim Shablon(NumLine - 1, NumShablon - 1) As Integer

        Dim VektorSeli As Integer
        Dim u, i1, j1 As Integer
        Dim flag_1 As Integer
        Dim NewPosic As Integer
        Dim Str1 As String
        Dim k, l, m, k1, k2, k3 As Integer

        For i1 = 0 To NumLine - 1
            ' The resource text is written to a temporary file and read back with ReadLine so it
            ' is split into lines; the file is deleted once its pattern row is filled.
            Name_file = System.IO.Path.GetTempFileName()
            out_ = System.IO.File.CreateText(Name_file)
            If i1 = 0 Then out_.WriteLine(My.Resources._3_S1)
            If i1 = 1 Then out_.WriteLine(My.Resources._3_S2)
            If i1 = 2 Then out_.WriteLine(My.Resources._3_S3)
            If i1 = 3 Then out_.WriteLine(My.Resources._3_S4)
            out_.Close()

            ' k2 and k3 are the column and line of the anchor inside each pattern's text, so a
            ' letter at line k3, column k2 gets offset 0.
            If i1 = 0 Then : k2 = 2 : k3 = 3 : End If
            If i1 = 1 Then : k2 = 3 : k3 = 2 : End If
            If i1 = 2 Then : k2 = 2 : k3 = 2 : End If
            If i1 = 3 Then : k2 = 2 : k3 = 2 : End If

            ' Counters restart for each pattern: vvv is the current line, flag_3_4 counts '$' so
            ' the first lands in slot 7 and the second in slot 8, and flag_1_2 counts 'P' for
            ' slots 9 and 10.
            flag_3_4 = 0
            flag_1_2 = 0
            vvv = 0

            inp = System.IO.File.OpenText(Name_file)
            Str = inp.ReadLine
            ' VB treats Nothing as an empty string under <>, so reading stops at the end of the
            ' data and also at the first empty line.
            Do While Str <> Nothing
                vCount = Str.Length
                For k1 = 0 To vCount - 1
                    Z = Str.Substring(k1, 1)
                    If Z = "M" Then Shablon(i1, 0) = (vvv - k3) * vSizePole2 + (k1 - k2)  'пешка max
                    If Z = "V" Then Shablon(i1, 1) = (vvv - k3) * vSizePole2 + (k1 - k2) 'пешка min
                    If Z = "T" Then Shablon(i1, 2) = (vvv - k3) * vSizePole2 + (k1 - k2) 'Конь max
                    If Z = "Z" Then Shablon(i1, 3) = (vvv - k3) * vSizePole2 + (k1 - k2) 'Конь min
                    If Z = "X" Then Shablon(i1, 4) = (vvv - k3) * vSizePole2 + (k1 - k2) 'чужая фигура max
                    If Z = "Y" Then Shablon(i1, 5) = (vvv - k3) * vSizePole2 + (k1 - k2) 'чужая фигура min
                    If Z = "O" Then Shablon(i1, 6) = (vvv - k3) * vSizePole2 + (k1 - k2) 'целевая фигура max
                    ' In a single-line If every colon-separated statement belongs to Then, so the
                    ' counter grows only when '$' is read.
                    If Z = "$" Then flag_3_4 = flag_3_4 + 1 : Shablon(i1, 6 + flag_3_4) = (vvv - k3) * vSizePole2 + (k1 - k2)  'точки, где должно быть превосходство
                    If Z = "P" Then flag_1_2 = flag_1_2 + 1 : Shablon(i1, 8 + flag_1_2) = (vvv - k3) * vSizePole2 + (k1 - k2) ' точки, где не должно быть преимущесва
                    If Z = "R" Then Shablon(i1, 11) = (vvv - k3) * vSizePole2 + (k1 - k2)
                    If Z = "E" Then Shablon(i1, 12) = (vvv - k3) * vSizePole2 + (k1 - k2)
                    If Z = "B" Then Shablon(i1, 13) = (vvv - k3) * vSizePole2 + (k1 - k2)
                    If Z = "N" Then Shablon(i1, 14) = (vvv - k3) * vSizePole2 + (k1 - k2)
                Next k1
                vvv = vvv + 1
                Str = inp.ReadLine
            Loop
            inp.Close()
            System.IO.File.Delete(Name_file)
        Next i1

        'Вычисления результата

        'ситуация по одной линии
        If n = 2 Then
            ' VektorSeli only selects which rule set applies below; the board scan and pattern
            ' matching repeat unchanged for each value, so every rule of set 0 is tried over the
            ' whole board before any rule of set 1, and so on.
            If Igrok = "+" Then
                For VektorSeli = 0 To 3 'направление поиска

                    For flag_1 = 0 To 1 'black/white

                        For i1 = 0 To vSizePole2 - 1
                            For j1 = 0 To vSizePole2 - 1
                                ' In pass 0 on a 15-wide board NewPosic is always 112 (row 7,
                                ' column 7), so only that cell is tested, once per i1, j1 step. On
                                ' other sizes the pass leaves the j1 loop when vNumPozicProtivnik2
                                ' > 0, and otherwise keeps NewPosic from before. Pass 1 visits
                                ' every cell in row-major order.
                                If flag_1 = 0 Then
                                    If vSizePole2 = 15 Then
                                        NewPosic = 112
                                    ElseIf vNumPozicProtivnik2 > 0 Then
                                        Exit For
                                    End If
                                End If
                                If flag_1 = 1 Then NewPosic = i1 * vSizePole2 + j1
                                ' fRez_N sets f.i and f.j from the index; vpole2 is then indexed
                                ' as (f.j, f.i).
                                f.fRez_N(vSizePole2, NewPosic) : X = vpole2(f.j, f.i)
                                If X = Igrok Then
                                    Dim u1, v1 As Integer
                                    ' The anchor coordinates are saved because the pattern scan
                                    ' below calls fRez_N again and overwrites f.i and f.j.
                                    u1 = f.i : v1 = f.j
                                    'конец вычислений стартового поля

                                    For vvj = 0 To NumLine - 1
                                        Dim o As Integer
                                        o = 0
                                        ' A pattern is used only when the anchor lies inside its
                                        ' own margins, which differ per pattern; on a 15-wide
                                        ' board pattern 0 needs u1 in 2..12 and v1 in 3..12.
                                        ' flag_1_2 is reused to hold the chosen pattern row.
                                        If vvj = 0 And u1 >= 2 And u1 <= vSizePole2 - 3 And v1 >= 3 And v1 <= vSizePole2 - 3 Then : o = 1 : flag_1_2 = 0 : End If
                                        If vvj = 1 And u1 >= 3 And u1 <= vSizePole2 - 3 And v1 >= 2 And v1 <= vSizePole2 - 3 Then : o = 1 : flag_1_2 = 1 : End If
                                        If vvj = 2 And u1 >= 2 And u1 <= vSizePole2 - 3 And v1 >= 2 And v1 <= vSizePole2 - 4 Then : o = 1 : flag_1_2 = 2 : End If
                                        If vvj = 3 And u1 >= 2 And u1 <= vSizePole2 - 4 And v1 >= 2 And v1 <= vSizePole2 - 3 Then : o = 1 : flag_1_2 = 3 : End If

                                        If o = 1 Then
                                            Dim flag As Integer
                                            Dim k4 As Integer
                                            Dim p1_1, p1_2, p2_1, p2_2, p3_1, p3_2, p4_1, p4_2 As Integer
                                            Dim k5_1, k5_2, k6_1, k6_2, k7_1, k7_2, k8_1 As Integer

                                            flag = 0 : flag2 = 0
                                            ' -1 means "not matched"; the scan writes either the
                                            ' cell index or -1 to each of these, so afterwards a
                                            ' value of 0 or more means the slot matched.
                                            p1_1 = -1 : p1_2 = -1 : p2_1 = -1 : p2_2 = -1 : p3_1 = -1 : p3_2 = -1 : p4_1 = -1 : p4_2 = -1
                                            k5_1 = -1 : k5_2 = -1 : k6_1 = -1 : k6_2 = -1 : k7_1 = -1 : k7_2 = -1 : k8_1 = -1

                                            For u = 0 To NumShablon - 1 'проверяем наличие фигур на линии
                                                k4 = Shablon(flag_1_2, u) + NewPosic
                                                f.fRez_N(vSizePole2, k4) : X = vpole2(f.j, f.i)
                                                ' The Else belongs to the inner If, so for u = 0 the
                                                ' value is always written. For slots 0 to 3, the _1
                                                ' variable holds the cell when it has an own stone
                                                ' and the _2 variable holds it when it is empty
                                                ' (neither Igrok nor Protivnik).
                                                If u = 0 Then If X = Igrok Then p1_1 = k4 Else p1_1 = -1
                                                If u = 0 Then If X = Igrok Or X = Protivnik Then p1_2 = -1 Else p1_2 = k4
                                                If u = 1 Then If X = Igrok Then p2_1 = k4 Else p2_1 = -1
                                                If u = 1 Then If X = Igrok Or X = Protivnik Then p2_2 = -1 Else p2_2 = k4
                                                If u = 2 Then If X = Igrok Then p3_1 = k4 Else p3_1 = -1
                                                If u = 2 Then If X = Igrok Or X = Protivnik Then p3_2 = -1 Else p3_2 = k4
                                                If u = 3 Then If X = Igrok Then p4_1 = k4 Else p4_1 = -1
                                                If u = 3 Then If X = Igrok Or X = Protivnik Then p4_2 = -1 Else p4_2 = k4
                                                ' Slots 4, 5 and 6 record the cell only when an
                                                ' opponent stone is there.
                                                If u = 4 Then If X = Protivnik Then k5_1 = k4 Else k5_1 = -1
                                                If u = 5 Then If X = Protivnik Then k5_2 = k4 Else k5_2 = -1
                                                If u = 6 Then If X = Protivnik Then k6_1 = k4 Else k6_1 = -1
                                                ' An opponent stone on slot 7 or 8 sets flag to 1,
                                                ' which blocks every rule below; flag is not cleared
                                                ' inside the scan, so one hit is enough.
                                                If u >= 7 And u <= 8 Then If X = Protivnik Then flag = 1 'запрещенная клетка
                                                ' flag2 becomes 1 when slot 9 or 10 holds an
                                                ' opponent stone or f2.fNotToLoseAdvantage returns
                                                ' False for it. VB's Or evaluates both sides, so the
                                                ' call runs even when the stone test already holds.
                                                If u >= 9 And u <= 10 Then If X = Protivnik Or f2.fNotToLoseAdvantage(k4, -1, -1, 0) = False Then flag2 = 1 'преимущество
                                                ' Slots 11 to 14 record the cell when an opponent
                                                ' stone is there; several rules require some of them
                                                ' to be -1.
                                                If u = 11 Then If X = Protivnik Then k6_2 = k4 Else k6_2 = -1 'обеспечение преимущества
                                                If u = 12 Then If X = Protivnik Then k7_1 = k4 Else k7_1 = -1 'обеспечение преимущества
                                                If u = 13 Then If X = Protivnik Then k7_2 = k4 Else k7_2 = -1 'обеспечение преимущества
                                                If u = 14 Then If X = Protivnik Then k8_1 = k4 Else k8_1 = -1 'обеспечение преимущества
                                            Next

                                            '======================================================================================================================
                                            'анализ
                                            '=======================================================================================================================


                                            If VektorSeli = 0 Then
                                                ' In rule set 0, own stones on slots 0, 2 and 3 with
                                                ' vNumPozicProtivnik1 = 0 end the whole call without
                                                ' choosing a cell, leaving vPozicIgrok and vFlag3 as
                                                ' they were.
                                                If p1_1 >= 0 And p3_1 >= 0 And p4_1 >= 0 And vNumPozicProtivnik1 = 0 Then
                                                    Exit Sub
                                                End If
                                            End If

                                            ' And binds tighter than Or, so the bracket holds when
                                            ' none or exactly one of slots 4, 5, 6 has an opponent
                                            ' stone. Example: k5_1 = 40 with k5_2 = k6_1 = -1
                                            ' passes, while k5_1 = 40 with k6_1 = 60 fails.
                                            If flag = 0 And (k5_1 = -1 And k5_2 = -1 And k6_1 = -1 Or k5_1 = -1 And k5_2 = -1 And k6_1 >= 0 Or k5_1 = -1 And k5_2 >= 0 And k6_1 = -1 Or k5_1 >= 0 And k5_2 = -1 And k6_1 = -1) Then
                                                If VektorSeli = 3 Then
                                                    ' Rule set 3 needs slots 0 to 3 all empty and both
                                                    ' opponent counters at zero, and offers the slot 0
                                                    ' cell.
                                                    If p1_2 >= 0 And p2_2 >= 0 And p3_2 >= 0 And p4_2 >= 0 And vNumPozicProtivnik2 = 0 And vNumPozicProtivnik1 = 0 Then
                                                        ' A candidate is taken only when fCourseIsResolved_2
                                                        ' for this n is True and, for Igrok "+",
                                                        ' fCheck_DangerousCagesAtDagger is False; taking it
                                                        ' stores the cell, sets vFlag3 and ends the call.
                                                        If f2.fCourseIsResolved_2(p1_2, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p1_2) = False) Or Igrok = "0") Then
                                                            vPozicIgrok = p1_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                End If

                                                If VektorSeli = 2 Then
                                                    ' First rule of set 2: own stone on slot 0, slots 1
                                                    ' to 3 empty, and no opponent on slots 13 and 14;
                                                    ' slot 2 is offered.
                                                    If p1_1 >= 0 And p2_2 >= 0 And p3_2 >= 0 And p4_2 >= 0 And vNumPozicProtivnik1 = 0 And k7_2 = -1 And k8_1 = -1 Then
                                                        If f2.fCourseIsResolved_2(p3_2, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p3_2) = False) Or Igrok = "0") Then
                                                            vPozicIgrok = p3_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                    ' Second rule of set 2 is the mirror: own stone on
                                                    ' slot 2, slots 0, 1 and 3 empty, and also flag2 =
                                                    ' 0; slot 0 is offered.
                                                    If p3_1 >= 0 And p1_2 >= 0 And p2_2 >= 0 And p4_2 >= 0 And vNumPozicProtivnik1 = 0 And k7_2 = -1 And k8_1 = -1 And flag2 = 0 Then
                                                        ' The brackets differ from the other rules, but
                                                        ' And's higher precedence makes the test the same.
                                                        If f2.fCourseIsResolved_2(p1_2, n) And (Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p1_2) = False Or Igrok = "0") Then
                                                            vPozicIgrok = p1_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                End If

                                                If VektorSeli = 0 Then
                                                    ' First rule of set 0: own stones on slots 0 and 2,
                                                    ' slot 1 not empty (p2_2 = -1), slot 3 empty, and at
                                                    ' least one of slots 11 and 12 free of opponent
                                                    ' stones; slot 3 is offered.
                                                    If p1_1 >= 0 And p3_1 >= 0 And p2_2 = -1 And p4_2 >= 0 And vNumPozicProtivnik2 = 0 And vNumPozicProtivnik1 = 0 And (k6_2 = -1 Or k7_1 = -1) Then
                                                        If f2.fCourseIsResolved_2(p4_2, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p4_2) = False) Or Igrok = "0") Then
                                                            vPozicIgrok = p4_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                    ' Second rule of set 0: as above but slot 1 empty
                                                    ' and both slots 11 and 12 free of opponent stones;
                                                    ' slot 3 is offered again.
                                                    If p1_1 >= 0 And p3_1 >= 0 And p2_2 >= 0 And p4_2 >= 0 And vNumPozicProtivnik2 = 0 And vNumPozicProtivnik1 = 0 And k6_2 = -1 And k7_1 = -1 Then
                                                        If f2.fCourseIsResolved_2(p4_2, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p4_2) = False) Or Igrok = "0") Then
                                                            vPozicIgrok = p4_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                End If

                                                If VektorSeli = 1 Then
                                                    ' Set 1 fills a gap: own stones on slots 0 and 2
                                                    ' with slot 1 empty and flag2 = 0; the opponent
                                                    ' counters are not checked here.
                                                    If p1_1 >= 0 And p3_1 >= 0 And p2_2 >= 0 And flag2 = 0 Then
                                                        If f2.fCourseIsResolved_2(p2_2, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p2_2) = False) Or Igrok = "0") Then
                                                            vPozicIgrok = p2_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                End If

                                                If VektorSeli = 1 Then
                                                    ' Second rule of set 1: slot 1 occupied and slot 3
                                                    ' empty, so slot 3 is offered instead.
                                                    If p1_1 >= 0 And p3_1 >= 0 And p2_2 = -1 And p4_2 >= 0 Then
                                                        If f2.fCourseIsResolved_2(p4_2, n) And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p4_2) = False) Or Igrok = "0") Then
                                                            vPozicIgrok = p4_2 : vFlag3 = 1 : Exit Sub
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        End If

                                    Next vvj

                                End If
                            Next j1
                        Next i1

                    Next flag_1
                Next VektorSeli
            End If
        End If

        ' Roles are swapped here: the _1 slots look for opponent stones, slots 4 to 14 look for
        ' own stones, and flag2 uses fAdvantage_prize. The board is scanned once in row-major
        ' order, with no rule sets and no centre pass.
        If n = 1 Then
            If Protivnik = "+" Then
                For i1 = 0 To vSizePole2 - 1
                    For j1 = 0 To vSizePole2 - 1
                        NewPosic = i1 * vSizePole2 + j1

                        f.fRez_N(vSizePole2, NewPosic) : X = vpole2(f.j, f.i)
                        If X = Protivnik Then

                            Dim u1, v1 As Integer
                            ' Saved before the scan below overwrites f.i and f.j.
                            u1 = f.i : v1 = f.j
                            'конец вычислений стартового поля

                            For vvj = 0 To NumLine - 1
                                Dim o As Integer
                                o = 0
                                ' Same per-pattern margins as in the n = 2 branch; flag_1_2 again
                                ' holds the chosen pattern row.
                                If vvj = 0 And u1 >= 2 And u1 <= vSizePole2 - 3 And v1 >= 3 And v1 <= vSizePole2 - 3 Then : o = 1 : flag_1_2 = 0 : End If
                                If vvj = 1 And u1 >= 3 And u1 <= vSizePole2 - 3 And v1 >= 2 And v1 <= vSizePole2 - 3 Then : o = 1 : flag_1_2 = 1 : End If
                                If vvj = 2 And u1 >= 2 And u1 <= vSizePole2 - 3 And v1 >= 2 And v1 <= vSizePole2 - 4 Then : o = 1 : flag_1_2 = 2 : End If
                                If vvj = 3 And u1 >= 2 And u1 <= vSizePole2 - 4 And v1 >= 2 And v1 <= vSizePole2 - 3 Then : o = 1 : flag_1_2 = 3 : End If

                                If o = 1 Then
                                    Dim flag As Integer
                                    Dim k4 As Integer
                                    Dim p1_1, p1_2, p2_1, p2_2, p3_1, p3_2, p4_1, p4_2 As Integer
                                    Dim k5_1, k5_2, k6_1, k6_2, k7_1, k7_2, k8_1 As Integer

                                    flag = 0 : flag2 = 0
                                    p1_1 = -1 : p1_2 = -1 : p2_1 = -1 : p2_2 = -1 : p3_1 = -1 : p3_2 = -1 : p4_1 = -1 : p4_2 = -1
                                    ' k5_1, k5_2 and k6_1 are not reset here, but the scan writes
                                    ' them for u = 4 to 6 on every pass, so the test below sees
                                    ' fresh values.
                                    k6_2 = -1 : k7_1 = -1 : k7_2 = -1 : k8_1 = -1

                                    For u = 0 To NumShablon - 1 'проверяем наличие фигур на линии
                                        k4 = Shablon(flag_1_2, u) + NewPosic
                                        f.fRez_N(vSizePole2, k4) : X = vpole2(f.j, f.i)
                                        If u = 0 Then If X = Protivnik Then p1_1 = k4 Else p1_1 = -1
                                        If u = 0 Then If X = Igrok Or X = Protivnik Then p1_2 = -1 Else p1_2 = k4
                                        If u = 1 Then If X = Protivnik Then p2_1 = k4 Else p2_1 = -1
                                        If u = 1 Then If X = Igrok Or X = Protivnik Then p2_2 = -1 Else p2_2 = k4
                                        If u = 2 Then If X = Protivnik Then p3_1 = k4 Else p3_1 = -1
                                        If u = 2 Then If X = Igrok Or X = Protivnik Then p3_2 = -1 Else p3_2 = k4
                                        If u = 3 Then If X = Protivnik Then p4_1 = k4 Else p4_1 = -1
                                        If u = 3 Then If X = Igrok Or X = Protivnik Then p4_2 = -1 Else p4_2 = k4
                                        If u = 4 Then If X = Igrok Then k5_1 = k4 Else k5_1 = -1
                                        If u = 5 Then If X = Igrok Then k5_2 = k4 Else k5_2 = -1
                                        If u = 6 Then If X = Igrok Then k6_1 = k4 Else k6_1 = -1
                                        ' An own stone on slot 7 or 8 blocks the rule below.
                                        If u >= 7 And u <= 8 Then If X = Igrok Then flag = 1 'запрещенная клетка
                                        ' Both sides of Or are evaluated, so fAdvantage_prize is
                                        ' called even when an own stone is already on the slot.
                                        If u >= 9 And u <= 10 Then If X = Igrok Or f2.fAdvantage_prize(k4, -1, -1, 0) = False Then flag2 = 1 'преимущество
                                        If u = 11 Then If X = Igrok Then k6_2 = k4 Else k6_2 = -1 'обеспечение преимущества
                                        If u = 12 Then If X = Igrok Then k7_1 = k4 Else k7_1 = -1 'обеспечение преимущества
                                        If u = 13 Then If X = Igrok Then k7_2 = k4 Else k7_2 = -1 'обеспечение преимущества
                                        If u = 14 Then If X = Igrok Then k8_1 = k4 Else k8_1 = -1 'обеспечение преимущества
                                    Next

                                    '======================================================================================================================
                                    'анализ
                                    '=======================================================================================================================

                                    If flag = 0 And (k5_1 = -1 And k5_2 = -1 And k6_1 = -1 Or k5_1 = -1 And k5_2 = -1 And k6_1 >= 0 Or k5_1 = -1 And k5_2 >= 0 And k6_1 = -1 Or k5_1 >= 0 And k5_2 = -1 And k6_1 = -1) Then
                                        ' Opponent stones on slots 0 and 2 with slot 1 empty and
                                        ' flag2 = 0 make the slot 1 cell the candidate.
                                        If p1_1 >= 0 And p3_1 >= 0 And p2_2 >= 0 And flag2 = 0 Then
                                            ' The candidate must pass fCourseIsResolved_2 both for
                                            ' this n (1) and for 2, plus the danger check when
                                            ' Igrok is "+".
                                            If f2.fCourseIsResolved_2(p2_2, n) = True And f2.fCourseIsResolved_2(p2_2, 2) = True And ((Igrok = "+" And f2.fCheck_DangerousCagesAtDagger(p2_2) = False) Or Igrok = "0") Then
                                                vPozicIgrok = p2_2 : vFlag3 = 1 : Exit Sub
                                            End If
                                        End If
                                    End If
                                End If

                            Next vvj
                        End If
                    Next j1
                Next i1
            End If
        End If

    End Sub

End Class
