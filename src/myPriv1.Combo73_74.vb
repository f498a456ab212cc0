' Searches position tables held in class fields for one position and, at the first match, stores
' it in vPozicIgrok, sets vFlag3 to 1 and returns; with no match, both fields keep their earlier
' values. Every search is a chain of nested loops: each level scans one table for rows whose
' column 0 equals a value taken from the row accepted one level up, then filters that row through
' f2 predicates before going deeper. The two methods that take n use the Igrok tables with
' f2.fAdvantage_loss when n is 2 and the Protivnik tables with f2.fAdvantage_prize_4Z when n is 1,
' while the third reads only Protivnik tables. Each table is read from row 0 to its vNum… count
' minus one, so every count must stay within its table's first dimension.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1
    ''' <summary>
    ''' Looks for a four-row chain: a …20 row, a …15 row with the same key, a second …15 row keyed
    ''' by column 1 or 2 of the first, and a …20 row keyed by column 1 or 2 of the second. The key
    ''' of that last row is the result. When n is 2 the search uses the Igrok tables, when n is 1
    ''' the Protivnik tables, and any other n changes nothing. Each loop runs in row-index order, so
    ''' the first chain that passes every test wins.
    ''' </summary>
    Private Sub fCombo74(ByVal n As Integer)
        Dim j As Integer, k As Integer
        ' In VB.NET every name in this list is Integer, not only the last. vPos3 is the row cursor
        ' at three loop levels, and each level reloads it from its own row before comparing it.
        Dim vPos1, vPos2, vPos3, vPos4, vPos5, vPos6, vPos7, vPos8, vPos9, vPos10, vPos11, vPos12, vPos13, vPos14, vPos15, vPos16, vPos17, vPos18, vPos19, vPos20, vPos21, vPos22, vPos23, vPos24, vPos25, vPos26, vPos27, vPos28, vPos29 As Integer

        '#'#'#'#
        '#keszxo_2
        '#'#'#'#

        If n = 2 Then 'для Игрока

            ' When vNumPozicIgrok20 is 0, the range 0 To -1 is empty and nothing runs. Columns 0,
            ' 1 and 3 to 5 of row i are kept. Columns 3 to 5 (vPos8 to vPos10) come back at the
            ' deepest level, where the final candidate's column 3 must differ from all three.
            For i As Integer = 0 To vNumPozicIgrok20 - 1
                vPos1 = vPozicIgrok20(i, 0) : vPos2 = vPozicIgrok20(i, 1)
                vPos8 = vPozicIgrok20(i, 3) : vPos9 = vPozicIgrok20(i, 4) : vPos10 = vPozicIgrok20(i, 5)

                'если Q опенен вторым, второй берем, как разыгранный
                If (f2.fPosRoundPos(vPos1, vPos2) And Not f2.fAdvantage_loss(vPos2)) Then

                    ' Join on key: only …15 rows whose column 0 equals the outer row's column 0 go
                    ' further, and each such row is tried in turn.
                    For k1 As Integer = 0 To vNumPozicIgrok15 - 1
                        vPos3 = vPozicIgrok15(k1, 0)
                        If (vPos3 = vPos1) Then

                            'условие для: Q+++
                            'проверка есть ли пустая масть на стартовом треугольнике с 2й St. позиции
                            vPos28 = vPos3 : vPos4 = vPozicIgrok15(k1, 0) : vPos5 = vPozicIgrok15(k1, 1) : vPos6 = vPozicIgrok15(k1, 2) : vPos14 = vPozicIgrok15(k1, 6) : vPos15 = vPozicIgrok15(k1, 7) : vPos16 = vPozicIgrok15(k1, 3)
                            ' Column 8 counts only when Igrok is "+". In the test below, And binds
                            ' tighter than Or, so it reads Igrok = "0" Or (Igrok = "+" And vPos17
                            ' = 0). With Igrok "0" a row passes whatever column 8 holds, and with
                            ' any value other than "0" or "+" it never passes.
                            vPos17 = vPozicIgrok15(k1, 8)
                            'заполнение вакантной масти валетом
                            If ((f2.fPosRoundPos(vPos4, vPos8) Or f2.fPosRoundPos(vPos4, vPos9) Or f2.fPosRoundPos(vPos4, vPos10)) And Not f2.fAdvantage_loss(vPos14) And Not f2.fAdvantage_loss(vPos15) And (Igrok = "0" Or Igrok = "+" And vPos17 = 0)) Then

                                ' A row qualifies when its key equals column 1 or 2 of the first
                                ' …15 row. The first row itself can match here if its own key is
                                ' one of those, but then vPos16 <> vPos20 rejects it, since both
                                ' values come from the same column 3.
                                For k2 As Integer = 0 To vNumPozicIgrok15 - 1
                                    vPos3 = vPozicIgrok15(k2, 0)
                                    If (vPos3 = vPos5 Or vPos3 = vPos6) Then

                                        vPos7 = vPozicIgrok15(k2, 0) : vPos11 = vPozicIgrok15(k2, 1) : vPos12 = vPozicIgrok15(k2, 2) : vPos18 = vPozicIgrok15(k2, 6) : vPos19 = vPozicIgrok15(k2, 7) : vPos20 = vPozicIgrok15(k2, 3)
                                        vPos21 = vPozicIgrok15(k2, 8)

                                        ' VB And/Or do not short-circuit, so every f2 call in this
                                        ' condition runs for each matching row, even after an
                                        ' earlier operand is already False. The two …15 rows must
                                        ' also have different column-3 values.
                                        If (vPos16 <> vPos20) And Not f2.fAdvantage_loss(vPos18) And Not f2.fAdvantage_loss(vPos19) And (Igrok = "0" Or Igrok = "+" And vPos21 = 0) Then
                                            ' k records which of vPos5/vPos6 this row matched, so
                                            ' that vPos13 gets the other one. With vPos5 = 12,
                                            ' vPos6 = 30 and a row keyed 30, the first test does
                                            ' nothing and the second sets vPos13 = 12. The row was
                                            ' chosen by matching one of the two, so k always ends
                                            ' at 1. If vPos5 equals vPos6, the first test wins.
                                            k = 0
                                            If k = 0 Then If vPos3 = vPos5 Then vPos13 = vPos6 : k = 1
                                            If k = 0 Then If vPos3 = vPos6 Then vPos13 = vPos5 : k = 1
                                            If k = 1 Then
                                                If Not f2.fAdvantage_loss(vPos13) Then

                                                    'пробуем закрыть дыру внутреннего Q одним из своих мелких 
                                                    For k1_1 As Integer = 0 To vNumPozicIgrok20 - 1
                                                        ' Deepest scan, back in the …20 table, over rows
                                                        ' keyed by column 1 or 2 of the second …15 row.
                                                        ' Overwriting vPos3 here does not affect the
                                                        ' enclosing loop, because that loop reloads vPos3 at
                                                        ' the start of each iteration.
                                                        vPos3 = vPozicIgrok20(k1_1, 0)
                                                        If (vPos3 = vPos11 Or vPos3 = vPos12) Then
                                                            ' vPos22 and vPos23 both hold this row's column 0,
                                                            ' and vPos22 is the value returned on success.
                                                            vPos22 = vPos3 : vPos29 = vPozicIgrok20(k1_1, 1) : vPos23 = vPozicIgrok20(k1_1, 0) : vPos24 = vPozicIgrok20(k1_1, 3) : vPos25 = vPozicIgrok20(k1_1, 4) : vPos26 = vPozicIgrok20(k1_1, 5)
                                                            ' This test ties the candidate back to the outermost
                                                            ' row: its column 3 may not equal any of that row's
                                                            ' columns 3 to 5. It must also pass f2.fPosRoundPos
                                                            ' from its key to its column 1 and to at least one
                                                            ' of its columns 3 to 5.
                                                            If ((vPos24 <> vPos8) And (vPos24 <> vPos9) And (vPos24 <> vPos10)) And f2.fPosRoundPos(vPos23, vPos29) And (f2.fPosRoundPos(vPos23, vPos24) Or f2.fPosRoundPos(vPos23, vPos25) Or f2.fPosRoundPos(vPos23, vPos26)) And Not f2.fAdvantage_loss(vPos29) Then

                                                                ' Same pattern as k: vPos27 becomes whichever of
                                                                ' vPos11/vPos12 this row did not match, and it must
                                                                ' also fail f2.fAdvantage_loss before the row is
                                                                ' accepted.
                                                                j = 0
                                                                If j = 0 Then If vPos3 = vPos11 Then vPos27 = vPos12 : j = 1
                                                                If j = 0 Then If vPos3 = vPos12 Then vPos27 = vPos11 : j = 1
                                                                If j = 1 Then
                                                                    If Not f2.fAdvantage_loss(vPos27) Then
                                                                        ' The first qualifying row ends the whole method, so
                                                                        ' no later combination of i, k1, k2 and k1_1 is
                                                                        ' examined and candidates are never ranked against
                                                                        ' each other.
                                                                        vPozicIgrok = vPos22 : vFlag3 = 1 : Exit Sub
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

        ' Same four-level search over the Protivnik 15 and 20 tables, with f2.fAdvantage_prize_4Z
        ' in place of f2.fAdvantage_loss and Protivnik in place of Igrok. Both branches are plain
        ' Ifs, but n cannot be 1 and 2 at once, so at most one of them runs.
        If n = 1 Then 'для соперника

            For i As Integer = 0 To vNumPozicProtivnik20 - 1
                vPos1 = vPozicProtivnik20(i, 0) : vPos2 = vPozicProtivnik20(i, 1)
                vPos8 = vPozicProtivnik20(i, 3) : vPos9 = vPozicProtivnik20(i, 4) : vPos10 = vPozicProtivnik20(i, 5)

                ' Same starting test as the player branch: the row's key must pass f2.fPosRoundPos
                ' against column 1, and column 1 must fail f2.fAdvantage_prize_4Z.
                If (f2.fPosRoundPos(vPos1, vPos2) And Not f2.fAdvantage_prize_4Z(vPos2)) Then

                    For k1 As Integer = 0 To vNumPozicProtivnik15 - 1
                        vPos3 = vPozicProtivnik15(k1, 0)
                        If (vPos3 = vPos1) Then

                            'условие для: Q+++
                            'проверка есть ли пустая масть на стартовом треугольнике с 2й St. позиции
                            vPos28 = vPos3 : vPos4 = vPozicProtivnik15(k1, 0) : vPos5 = vPozicProtivnik15(k1, 1) : vPos6 = vPozicProtivnik15(k1, 2) : vPos14 = vPozicProtivnik15(k1, 6) : vPos15 = vPozicProtivnik15(k1, 7) : vPos16 = vPozicProtivnik15(k1, 3)
                            ' As in the player branch, column 8 counts only when Protivnik is "+",
                            ' because And is evaluated before Or.
                            vPos17 = vPozicProtivnik15(k1, 8)
                            'заполнение вакантной масти валетом
                            If ((f2.fPosRoundPos(vPos4, vPos8) Or f2.fPosRoundPos(vPos4, vPos9) Or f2.fPosRoundPos(vPos4, vPos10)) And Not f2.fAdvantage_prize_4Z(vPos14) And Not f2.fAdvantage_prize_4Z(vPos15) And (Protivnik = "0" Or Protivnik = "+" And vPos17 = 0)) Then

                                For k2 As Integer = 0 To vNumPozicProtivnik15 - 1
                                    vPos3 = vPozicProtivnik15(k2, 0)
                                    If (vPos3 = vPos5 Or vPos3 = vPos6) Then

                                        vPos7 = vPozicProtivnik15(k2, 0) : vPos11 = vPozicProtivnik15(k2, 1) : vPos12 = vPozicProtivnik15(k2, 2) : vPos18 = vPozicProtivnik15(k2, 6) : vPos19 = vPozicProtivnik15(k2, 7) : vPos20 = vPozicProtivnik15(k2, 3)
                                        vPos21 = vPozicProtivnik15(k2, 8)

                                        ' The second …15 row must differ from the first in column
                                        ' 3, and its columns 6 and 7 must fail
                                        ' f2.fAdvantage_prize_4Z.
                                        If (vPos16 <> vPos20) And Not f2.fAdvantage_prize_4Z(vPos18) And Not f2.fAdvantage_prize_4Z(vPos19) And (Protivnik = "0" Or Protivnik = "+" And vPos21 = 0) Then

                                            k = 0
                                            If k = 0 Then If vPos3 = vPos5 Then vPos13 = vPos6 : k = 1
                                            If k = 0 Then If vPos3 = vPos6 Then vPos13 = vPos5 : k = 1
                                            If k = 1 Then
                                                If Not f2.fAdvantage_prize_4Z(vPos13) Then

                                                    'пробуем закрыть дыру внутреннего Q одним из своих мелких 
                                                    For k1_1 As Integer = 0 To vNumPozicProtivnik20 - 1
                                                        vPos3 = vPozicProtivnik20(k1_1, 0)
                                                        If (vPos3 = vPos11 Or vPos3 = vPos12) Then
                                                            vPos22 = vPos3 : vPos29 = vPozicProtivnik20(k1_1, 1) : vPos23 = vPozicProtivnik20(k1_1, 0) : vPos24 = vPozicProtivnik20(k1_1, 3) : vPos25 = vPozicProtivnik20(k1_1, 4) : vPos26 = vPozicProtivnik20(k1_1, 5)
                                                            If ((vPos24 <> vPos8) And (vPos24 <> vPos9) And (vPos24 <> vPos10)) And f2.fPosRoundPos(vPos23, vPos29) And (f2.fPosRoundPos(vPos23, vPos24) Or f2.fPosRoundPos(vPos23, vPos25) Or f2.fPosRoundPos(vPos23, vPos26)) And Not f2.fAdvantage_prize_4Z(vPos29) Then

                                                                j = 0
                                                                If j = 0 Then If vPos3 = vPos11 Then vPos27 = vPos12 : j = 1
                                                                If j = 0 Then If vPos3 = vPos12 Then vPos27 = vPos11 : j = 1
                                                                If j = 1 Then
                                                                    If Not f2.fAdvantage_prize_4Z(vPos27) Then
                                                                        ' The result is written to vPozicIgrok here as well,
                                                                        ' the same field the player branch fills, and vFlag3
                                                                        ' is set to 1 before returning.
                                                                        vPozicIgrok = vPos22 : vFlag3 = 1 : Exit Sub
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
    ''' <summary>
    ''' Starts from a …31 row and makes three linked lookups: a …20 row keyed by column 0, a second
    ''' …20 row keyed by one of columns 1 to 3, and a …24 row keyed by one of the two remaining
    ''' keys. It returns column 0 of the …31 row or the key of the second …20 row, depending on
    ''' which passes f2.fPosRoundPos against column 4. n selects the tables as in fCombo74, and
    ''' neither branch tests Igrok or Protivnik.
    ''' </summary>
    Private Sub fCombo73(ByVal n As Integer)
        Dim k As Integer
        Dim j As Integer
        ' All of these names are Integer. vPos8 is the row cursor at three levels, so keys needed
        ' later are copied into vPos9 and vPos15 before a deeper loop overwrites it.
        Dim vPos1, vPos2, vPos3, vPos4, vPos5, vPos8, vPos9, vPos10, vPos11, vPos12, vPos13, vPos14, vPos15, vPos16, vPos17, vPos18, vPos19, vPos22, vPos23, vPos24, vPos25, vPos26, vPos27 As Integer

        '#'#'#'#
        '#keszxo_3
        '#'#'#'#

        If n = 2 Then 'для Игрока

            ' Column 0 is joined to the first …20 lookup. Columns 1 to 3 form a group of three
            ' keys. Column 4 (vPos5) is used both in the exclusion test and in the final
            ' f2.fPosRoundPos checks.
            For i1 As Integer = 0 To vNumPozicIgrok31 - 1
                vPos1 = vPozicIgrok31(i1, 0) : vPos2 = vPozicIgrok31(i1, 1)
                vPos3 = vPozicIgrok31(i1, 2) : vPos4 = vPozicIgrok31(i1, 3) : vPos5 = vPozicIgrok31(i1, 4)

                If True Then


                    For k1_1 As Integer = 0 To vNumPozicIgrok20 - 1
                        vPos8 = vPozicIgrok20(k1_1, 0)
                        If (vPos8 = vPos1) Then

                            ' vPos9 keeps the matched key, because the next loop reassigns vPos8.
                            ' The row is kept only if vPos5 equals none of its columns 3 to 5 and
                            ' its column 1 fails f2.fAdvantage_loss.
                            vPos9 = vPos8 : vPos10 = vPozicIgrok20(k1_1, 1) : vPos11 = vPozicIgrok20(k1_1, 0) : vPos12 = vPozicIgrok20(k1_1, 3) : vPos13 = vPozicIgrok20(k1_1, 4)
                            vPos14 = vPozicIgrok20(k1_1, 5)
                            'проверка наличия строря
                            If (vPos5 <> vPos12) And (vPos5 <> vPos13) And (vPos5 <> vPos14) And Not f2.fAdvantage_loss(vPos10) Then

                                ' Second …20 scan, matching any of the three group keys. Each
                                ' match is tried separately, so several rows can be examined for
                                ' one …31 row.
                                For k2_1 As Integer = 0 To vNumPozicIgrok20 - 1
                                    vPos8 = vPozicIgrok20(k2_1, 0)
                                    If (vPos8 = vPos2 Or vPos8 = vPos3 Or vPos8 = vPos4) Then

                                        ' vPos15 keeps this row's key for the final return, since
                                        ' the …24 scan below overwrites vPos8.
                                        vPos15 = vPos8 : vPos16 = vPozicIgrok20(k2_1, 1)
                                        If Not f2.fAdvantage_loss(vPos16) Then

                                            ' k picks the two group keys this row did not match.
                                            ' If the key equals column 2 (vPos3), then vPos17 =
                                            ' column 1 and vPos18 = column 3. When two group keys
                                            ' are equal, the earliest test that matches decides.
                                            k = 0
                                            If k = 0 Then If vPos8 = vPos2 Then vPos17 = vPos3 : vPos18 = vPos4 : k = 1
                                            If k = 0 Then If vPos8 = vPos3 Then vPos17 = vPos2 : vPos18 = vPos4 : k = 1
                                            If k = 0 Then If vPos8 = vPos4 Then vPos17 = vPos2 : vPos18 = vPos3 : k = 1
                                            If k = 1 Then
                                                If True Then

                                                    ' …24 rows keyed by either remaining group key.
                                                    ' Columns 1, 4 and 5 of the row must all fail
                                                    ' f2.fAdvantage_loss before the last group key is
                                                    ' checked.
                                                    For k3_1 As Integer = 0 To vNumPozicIgrok24 - 1
                                                        vPos8 = vPozicIgrok24(k3_1, 0)
                                                        If ((vPos8 = vPos17 Or vPos8 = vPos18)) Then

                                                            vPos22 = vPozicIgrok24(k3_1, 1) : vPos23 = vPozicIgrok24(k3_1, 4) : vPos27 = vPozicIgrok24(k3_1, 5)
                                                            vPos24 = vPozicIgrok24(k3_1, 2) : vPos25 = vPozicIgrok24(k3_1, 3) : vPos26 = vPozicIgrok24(k3_1, 0)

                                                            'проверка наличия строря
                                                            If Not f2.fAdvantage_loss(vPos22) And Not f2.fAdvantage_loss(vPos23) And Not f2.fAdvantage_loss(vPos27) Then
                                                                'proverka na stror____
                                                                j = 0
                                                                ' vPos19 is the group key that neither the second
                                                                ' …20 row nor this …24 row matched. With group keys
                                                                ' 5, 7, 9, a second …20 row keyed 7 and a …24 row
                                                                ' keyed 9, it becomes 5.
                                                                If j = 0 Then If vPos8 = vPos17 Then vPos19 = vPos18 : j = 1
                                                                If j = 0 Then If vPos8 = vPos18 Then vPos19 = vPos17 : j = 1
                                                                If j = 1 Then

                                                                    'проверка наличия строря
                                                                    If Not f2.fAdvantage_loss(vPos19) Then
                                                                        'proverka na stror____

                                                                        If f2.fPosRoundPos(vPos9, vPos5) Then
                                                                            ' The …31 row's column 0 has priority. The second
                                                                            ' …20 row's key is returned only when
                                                                            ' f2.fPosRoundPos(vPos9, vPos5) fails and
                                                                            ' f2.fPosRoundPos(vPos15, vPos5) holds. If both
                                                                            ' fail, scanning continues with the next …24 row.
                                                                            vPozicIgrok = vPos9 : vFlag3 = 1 : Exit Sub
                                                                        End If

                                                                        If f2.fPosRoundPos(vPos15, vPos5) Then
                                                                            vPozicIgrok = vPos15 : vFlag3 = 1 : Exit Sub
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
                    Next

                End If
            Next

        End If

        ' Same structure over the Protivnik 31, 20 and 24 tables, with f2.fAdvantage_prize_4Z in
        ' place of f2.fAdvantage_loss.
        If n = 1 Then 'для соперника

            For i1 As Integer = 0 To vNumPozicProtivnik31 - 1
                vPos1 = vPozicProtivnik31(i1, 0) : vPos2 = vPozicProtivnik31(i1, 1)
                vPos3 = vPozicProtivnik31(i1, 2) : vPos4 = vPozicProtivnik31(i1, 3) : vPos5 = vPozicProtivnik31(i1, 4)

                If True Then


                    For k1_1 As Integer = 0 To vNumPozicProtivnik20 - 1
                        vPos8 = vPozicProtivnik20(k1_1, 0)
                        If (vPos8 = vPos1) Then

                            vPos9 = vPos8 : vPos10 = vPozicProtivnik20(k1_1, 1) : vPos11 = vPozicProtivnik20(k1_1, 0) : vPos12 = vPozicProtivnik20(k1_1, 3) : vPos13 = vPozicProtivnik20(k1_1, 4)
                            vPos14 = vPozicProtivnik20(k1_1, 5)
                            'проверка наличия строря
                            If (vPos5 <> vPos12) And (vPos5 <> vPos13) And (vPos5 <> vPos14) And Not f2.fAdvantage_prize_4Z(vPos10) Then

                                For k2_1 As Integer = 0 To vNumPozicProtivnik20 - 1
                                    vPos8 = vPozicProtivnik20(k2_1, 0)
                                    If (vPos8 = vPos2 Or vPos8 = vPos3 Or vPos8 = vPos4) Then

                                        vPos15 = vPos8 : vPos16 = vPozicProtivnik20(k2_1, 1)
                                        ' The second …20 row's column 1 must fail
                                        ' f2.fAdvantage_prize_4Z before the remaining two group
                                        ' keys are worked out.
                                        If Not f2.fAdvantage_prize_4Z(vPos16) Then

                                            k = 0
                                            If k = 0 Then If vPos8 = vPos2 Then vPos17 = vPos3 : vPos18 = vPos4 : k = 1
                                            If k = 0 Then If vPos8 = vPos3 Then vPos17 = vPos2 : vPos18 = vPos4 : k = 1
                                            If k = 0 Then If vPos8 = vPos4 Then vPos17 = vPos2 : vPos18 = vPos3 : k = 1
                                            If k = 1 Then
                                                If True Then

                                                    For k3_1 As Integer = 0 To vNumPozicProtivnik24 - 1
                                                        vPos8 = vPozicProtivnik24(k3_1, 0)
                                                        If ((vPos8 = vPos17 Or vPos8 = vPos18)) Then

                                                            vPos22 = vPozicProtivnik24(k3_1, 1) : vPos23 = vPozicProtivnik24(k3_1, 4) : vPos27 = vPozicProtivnik24(k3_1, 5)
                                                            vPos24 = vPozicProtivnik24(k3_1, 2) : vPos25 = vPozicProtivnik24(k3_1, 3) : vPos26 = vPozicProtivnik24(k3_1, 0)

                                                            'проверка наличия строря
                                                            If Not f2.fAdvantage_prize_4Z(vPos22) And Not f2.fAdvantage_prize_4Z(vPos23) And Not f2.fAdvantage_prize_4Z(vPos27) Then
                                                                'proverka na stror____
                                                                j = 0
                                                                If j = 0 Then If vPos8 = vPos17 Then vPos19 = vPos18 : j = 1
                                                                If j = 0 Then If vPos8 = vPos18 Then vPos19 = vPos17 : j = 1
                                                                If j = 1 Then

                                                                    'проверка наличия строря
                                                                    If Not f2.fAdvantage_prize_4Z(vPos19) Then
                                                                        'proverka na stror____

                                                                        If f2.fPosRoundPos(vPos9, vPos5) Then
                                                                            ' The result goes to vPozicIgrok and vFlag3 exactly
                                                                            ' as in the player branch, with the …31 key tried
                                                                            ' before vPos15.
                                                                            vPozicIgrok = vPos9 : vFlag3 = 1 : Exit Sub
                                                                        End If

                                                                        If f2.fPosRoundPos(vPos15, vPos5) Then
                                                                            vPozicIgrok = vPos15 : vFlag3 = 1 : Exit Sub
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
                    Next

                End If
            Next

        End If


    End Sub
    ''' <summary>
    ''' Takes no argument and reads only Protivnik tables, testing with f2.fAdvantage_prize_4Z_2.
    ''' From a …30 row whose key passes f2.fCourseIsResolved_2(key, 2), it follows a …20 row and a
    ''' …27 row with the same key. Next come a …15 row keyed by column 1 or 2 of the …27 row and a
    ''' …20 row keyed by column 1 or 2 of that …15 row. On the first full match it returns the …30
    ''' key itself, not the key of any deeper row.
    ''' </summary>
    Private Sub fProtection_4_4Z_3Z_Plus_3Z_2_Plus_2_4Z()
        Dim j As Integer, u As Integer
        Dim vPos1, vPos4, vPos5, vPos6, vPos7, vPos8, vPos9, vPos10, vPos11, vPos12, vPos13, vPos14, vPos15, vPos16, vPos17, vPos18, vPos19, vPos20, vPos21, vPos22, vPos23 As Integer

        ' Only column 0 of each …30 row is read, and every deeper lookup is joined back to it.
        For i1 As Integer = 0 To vNumPozicProtivnik30 - 1
            vPos1 = vPozicProtivnik30(i1, 0)
            'проверка что на 3й позиции 4
            If (f2.fCourseIsResolved_2(vPos1, 2)) Then

                For k1_2 As Integer = 0 To vNumPozicProtivnik20 - 1
                    vPos4 = vPozicProtivnik20(k1_2, 0)
                    If (vPos4 = vPos1) Then

                        ' Columns 1 and 3 to 5 feed the test below, and vPos7 repeats the key.
                        vPos5 = vPozicProtivnik20(k1_2, 1) : vPos7 = vPozicProtivnik20(k1_2, 0) : vPos8 = vPozicProtivnik20(k1_2, 3) : vPos9 = vPozicProtivnik20(k1_2, 4) : vPos10 = vPozicProtivnik20(k1_2, 5)

                        ' Column 1 must fail f2.fAdvantage_prize_4Z_2. Beyond that,
                        ' f2.fPosRoundPos(column 1, key) must agree with the chain
                        ' f2.fPosRoundPos(column 3, column 4) And f2.fPosRoundPos(column 4, column
                        ' 5). Both true passes and both false passes. A true first test with a
                        ' false column 4/5 test is rejected, and so is a false first test with the
                        ' whole chain true.
                        If (Not f2.fAdvantage_prize_4Z_2(vPos5)) And ((f2.fPosRoundPos(vPos5, vPos7) And f2.fPosRoundPos(vPos8, vPos9) And f2.fPosRoundPos(vPos9, vPos10)) Or ((Not f2.fPosRoundPos(vPos5, vPos7)) And (Not f2.fPosRoundPos(vPos8, vPos9) Or Not f2.fPosRoundPos(vPos9, vPos10)))) Then

                            ' For …27 rows with the same key, columns 1 and 2 are the two keys
                            ' joined next, and columns 3 and 4 are values the …15 row's column 3
                            ' must avoid.
                            For k3 As Integer = 0 To vNumPozicProtivnik27 - 1
                                vPos4 = vPozicProtivnik27(k3, 0)
                                If (vPos4 = vPos1) Then

                                    vPos11 = vPozicProtivnik27(k3, 0) : vPos12 = vPozicProtivnik27(k3, 1) : vPos14 = vPozicProtivnik27(k3, 2) : vPos15 = vPozicProtivnik27(k3, 3) : vPos16 = vPozicProtivnik27(k3, 4)

                                    If True Then
                                        ' vPos4 is the cursor again. Each enclosing loop reloads
                                        ' it from its own row at the start of every iteration, so
                                        ' this reuse does not disturb them.
                                        For k1_1 As Integer = 0 To vNumPozicProtivnik15 - 1
                                            vPos4 = vPozicProtivnik15(k1_1, 0)
                                            If vPos4 = vPos12 Or vPos4 = vPos14 Then

                                                vPos13 = vPozicProtivnik15(k1_1, 0) : vPos17 = vPozicProtivnik15(k1_1, 1) : vPos18 = vPozicProtivnik15(k1_1, 2) : vPos21 = vPozicProtivnik15(k1_1, 6) : vPos22 = vPozicProtivnik15(k1_1, 7) : vPos23 = vPozicProtivnik15(k1_1, 3)

                                                ' The …15 row is rejected if its column 3 equals
                                                ' column 3 or 4 of the …27 row, or if column 6 or 7
                                                ' passes f2.fAdvantage_prize_4Z_2.
                                                If (vPos23 <> vPos15) And (vPos23 <> vPos16) And Not f2.fAdvantage_prize_4Z_2(vPos21) And Not f2.fAdvantage_prize_4Z_2(vPos22) Then
                                                    'заполняем пустой ПАСТЬ дамой если она не разыгранная
                                                    j = 0
                                                    ' vPos19 gets the …27 key this …15 row did not
                                                    ' match, and that key must also fail
                                                    ' f2.fAdvantage_prize_4Z_2.
                                                    If j = 0 Then If vPos4 = vPos12 Then vPos19 = vPos14 : j = 1
                                                    If j = 0 Then If vPos4 = vPos14 Then vPos19 = vPos12 : j = 1
                                                    If j = 1 Then
                                                        'закрытие дамой не разыгранная
                                                        If Not f2.fAdvantage_prize_4Z_2(vPos19) Then

                                                            ' Final …20 lookup on column 1 or 2 of the …15 row.
                                                            ' This row's column 1, and the other of those two
                                                            ' keys chosen by u, must both fail
                                                            ' f2.fAdvantage_prize_4Z_2.
                                                            For u1 As Integer = 0 To vNumPozicProtivnik20 - 1
                                                                vPos4 = vPozicProtivnik20(u1, 0)
                                                                If (vPos4 = vPos17 Or vPos4 = vPos18) Then
                                                                    vPos6 = vPozicProtivnik20(u1, 1)

                                                                    If Not f2.fAdvantage_prize_4Z_2(vPos6) Then

                                                                        ' Same selection pattern as j: vPos20 becomes the
                                                                        ' …15 column this row's key did not equal, and if
                                                                        ' both columns hold the same value, the first test
                                                                        ' wins.
                                                                        u = 0
                                                                        If u = 0 Then If vPos4 = vPos17 Then vPos20 = vPos18 : u = 1
                                                                        If u = 0 Then If vPos4 = vPos18 Then vPos20 = vPos17 : u = 1
                                                                        If u = 1 Then

                                                                            'проверка отсутствия СТРОРЯ
                                                                            If Not f2.fAdvantage_prize_4Z_2(vPos20) Then
                                                                                'proverka na stror____

                                                                                vPozicIgrok = vPos1
                                                                                ' vFlag3 = 1 marks the hit. When no chain matches,
                                                                                ' the method ends without touching vFlag3 or
                                                                                ' vPozicIgrok.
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
                    End If
                Next

            End If
        Next

    End Sub
End Class
