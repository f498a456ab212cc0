' Searches the Protivnik and Igrok position tables held in myGlobalData for a target cell. Each
' table is a two-dimensional array whose column 0 is a key cell, with later columns holding linked
' cells, colour codes and flags, and the code joins rows by matching one row's cells to another
' row's key. Helpers on myGlobalData.f2 reject candidate cells, and the field myGlobalData.vPos1_1
' serves as scratch for the key of the row being read, so each inner loop overwrites it. On the
' first chain that passes every test, a method writes the cell to myGlobalData.vPozicIgrok, sets
' vFlag3 to 1 and returns at once; with no match neither field is written.
Partial Public Class myPriv1


    ''' <summary>
    ''' Looks for a chain of seven rows. A Protivnik15 row (v_3) and a Protivnik24 row share key x1,
    ''' and a second Protivnik15 row (v_2) has that key too. A Protivnik15 row (v_5) is keyed by one
    ''' of v_2's first two cells. An Igrok15 row is keyed by a v_3 cell that v_5 does not share, a
    ''' Protivnik30 row is keyed by one of that Igrok15 row's cells, and a Protivnik20 row has that
    ''' same key. The Protivnik20 key becomes the result.
    ''' </summary>
    Private Sub fProtection_Combo13()

        ' These keep their values across loop iterations. i and o are written only when m or n
        ' becomes 1, and Color4 only when d becomes 1, and each is read only under that same flag,
        ' so a value left from an earlier iteration is never used.
        Dim i As Integer
        Dim i1 As Integer
        Dim o As Integer
        Dim Color4 As Integer

        ' The outer loop covers every counted Protivnik15 row. With a count of 0 the upper bound
        ' is -1, so no loop body runs and nothing is written.
        Dim bv As Integer = 0
        For v_3 As Integer = bv To myGlobalData.vNumPozicProtivnik15 - 1
            Dim x1 As Integer = myGlobalData.vPozicProtivnik15(v_3, 0)
            For v_4 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                ' vPos1_1 is reloaded here on each pass because the nested loops below overwrite
                ' it with keys from other tables.
                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik24(v_4, 0)
                If myGlobalData.vPos1_1 = x1 Then
                    Dim y1 As Integer = myGlobalData.vPozicProtivnik24(v_4, 1)
                    Dim y2_3 As Integer = myGlobalData.vPozicProtivnik24(v_4, 4)
                    Dim y2_4 As Integer = myGlobalData.vPozicProtivnik24(v_4, 5)
                    ' Columns 2 and 3 of the Protivnik24 row hold two colour codes, and columns 1,
                    ' 4 and 5 hold the three cells tested just below.
                    Dim Color0 As Integer = myGlobalData.vPozicProtivnik24(v_4, 2)
                    Dim Color As Integer = myGlobalData.vPozicProtivnik24(v_4, 3)
                    ' VB's And does not short-circuit, so all three fAdvantage_prize calls run for
                    ' every matching row, with -1 and 2 always passed. The row is kept only if
                    ' every call returns False.
                    If Not myGlobalData.f2.fAdvantage_prize(y1, Color0, -1, 2) And Not myGlobalData.f2.fAdvantage_prize(y2_3, Color0, -1, 2) And Not myGlobalData.f2.fAdvantage_prize(y2_4, Color0, -1, 2) Then
                        ' Records x1 in vPos2_1 before the next loop reuses vPos1_1. This method
                        ' does not read it again.
                        myGlobalData.vPos2_1 = myGlobalData.vPos1_1
                        ' This rescans the whole Protivnik15 table for rows keyed by x1, so v_2
                        ' may be the same row as v_3.
                        For v_2 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                            myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(v_2, 0)
                            Select Case myGlobalData.vPos1_1
                                Case x1
                                    Dim y2_1 As Integer = myGlobalData.vPozicProtivnik15(v_2, 1) : Dim y2_2 As Integer = myGlobalData.vPozicProtivnik15(v_2, 2)
                                    Dim y2_5 As Integer = myGlobalData.vPozicProtivnik15(v_2, 6) : Dim y2_6 As Integer = myGlobalData.vPozicProtivnik15(v_2, 7)
                                    Dim Color2 As Integer = myGlobalData.vPozicProtivnik15(v_2, 3)
                                    Dim t11 As Integer = myGlobalData.vPozicProtivnik15(v_2, 8)
                                    ' The v_2 row's colour must differ from both colours of the
                                    ' Protivnik24 row.
                                    If Color2 <> Color0 And Color2 <> Color Then
                                        ' v_3's cells are loaded only once a v_2 candidate passes.
                                        ' Columns 1 and 2 are later matched against the v_5 row,
                                        ' and Color1 is matched against the Protivnik20 colours.
                                        Dim y1_1 As Integer = myGlobalData.vPozicProtivnik15(v_3, 1) : Dim y1_2 As Integer = myGlobalData.vPozicProtivnik15(v_3, 2)
                                        Dim y1_5 As Integer = myGlobalData.vPozicProtivnik15(v_3, 6) : Dim y1_6 As Integer = myGlobalData.vPozicProtivnik15(v_3, 7)
                                        Dim Color1 As Integer = myGlobalData.vPozicProtivnik15(v_3, 3)
                                        ' All four of v_2's cells (columns 1, 2, 6 and 7) must
                                        ' fail fAdvantage_prize_4Z.
                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(y2_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(y2_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(y2_5) And Not myGlobalData.f2.fAdvantage_prize_4Z(y2_6) Then
                                            For v_5 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik15(v_5, 0)
                                                Select Case myGlobalData.vPos1_1
                                                    ' A Case list matches any of its values, so a row
                                                    ' keyed by y2_1 and a row keyed by y2_2 are both
                                                    ' examined in turn.
                                                    Case y2_1, y2_2
                                                        Dim y3_1 As Integer = myGlobalData.vPozicProtivnik15(v_5, 1) : Dim y3_2 As Integer = myGlobalData.vPozicProtivnik15(v_5, 2)
                                                        Dim y3_5 As Integer = myGlobalData.vPozicProtivnik15(v_5, 6) : Dim y3_6 As Integer = myGlobalData.vPozicProtivnik15(v_5, 7)
                                                        Dim Color3 As Integer = myGlobalData.vPozicProtivnik15(v_5, 3)
                                                        Dim t12 As Integer = myGlobalData.vPozicProtivnik15(v_5, 8)
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(y3_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(y3_2) And Not myGlobalData.f2.fAdvantage_prize_4Z(y3_5) And Not myGlobalData.f2.fAdvantage_prize_4Z(y3_6) Then
                                                            ' And binds tighter than Or, so this reads Color2 <>
                                                            ' Color3 And (Protivnik = "0" Or (Protivnik = "+"
                                                            ' And (t11 = 1 Or t12 = 1))). With "0" the column-8
                                                            ' flags are ignored, and any value other than "0" or
                                                            ' "+" rejects every row.
                                                            If Color2 <> Color3 And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And (t11 = 1 Or t12 = 1)) Then
                                                                ' k becomes 1 when v_5's colour equals one of the
                                                                ' two Protivnik24 colours. The If k = 0 guard always
                                                                ' holds because k was set just above.
                                                                Dim k As Integer = 0
                                                                If k = 0 Then
                                                                    Dim a2_2 As Integer = Color3
                                                                    If a2_2 = Color0 Or a2_2 = Color Then
                                                                        k = 1
                                                                    End If
                                                                End If
                                                                ' Finds which v_5 cell (y3_1 first, then y3_2)
                                                                ' equals either of v_3's first two cells. i is the
                                                                ' shared cell and i1 the other one. If neither
                                                                ' matches, m stays 0 and this v_5 row is dropped.
                                                                If k = 1 Then
                                                                    Dim m As Integer = 0
                                                                    If m = 0 Then
                                                                        Dim a3_2 As Integer = y3_1
                                                                        If a3_2 = y1_1 Or a3_2 = y1_2 Then
                                                                            m = 1
                                                                            i = y3_1
                                                                            i1 = y3_2
                                                                        End If
                                                                    End If
                                                                    If m = 0 Then
                                                                        Dim a3_4 As Integer = y3_2
                                                                        If a3_4 = y1_1 Or a3_4 = y1_2 Then
                                                                            m = 1
                                                                            i = y3_2
                                                                            i1 = y3_1
                                                                        End If
                                                                    End If
                                                                    ' o is the first of y1_1 and y1_2 that differs from
                                                                    ' the shared cell i. For example, with y1_1=5,
                                                                    ' y1_2=9, y3_1=9 and y3_2=12, i becomes 9 and o
                                                                    ' becomes 5. If y1_1 and y1_2 both equal i, n stays
                                                                    ' 0 and the chain stops.
                                                                    If m = 1 Then
                                                                        Dim n As Integer = 0
                                                                        If n = 0 Then
                                                                            If Not y1_1 = i Then
                                                                                n = 1
                                                                                o = y1_1
                                                                            End If
                                                                        End If
                                                                        If n = 0 Then
                                                                            If Not y1_2 = i Then
                                                                                n = 1
                                                                                o = y1_2
                                                                            End If
                                                                        End If
                                                                        If n = 1 Then
                                                                            ' The chain now moves to the Igrok15 table, using
                                                                            ' rows keyed by the unshared v_3 cell o. Only
                                                                            ' columns 1 and 2 of that row drive the next join.
                                                                            For v_6 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                myGlobalData.vPos1_1 = myGlobalData.vPozicIgrok15(v_6, 0)
                                                                                If myGlobalData.vPos1_1 = o Then
                                                                                    Dim y4_1 As Integer = myGlobalData.vPozicIgrok15(v_6, 1) : Dim y4_2 As Integer = myGlobalData.vPozicIgrok15(v_6, 2)
                                                                                    Dim y4_5 As Integer = myGlobalData.vPozicIgrok15(v_6, 6) : Dim y4_6 As Integer = myGlobalData.vPozicIgrok15(v_6, 7)
                                                                                    Dim Color5 As Integer = myGlobalData.vPozicIgrok15(v_6, 3)
                                                                                    ' Protivnik30 rows keyed by either y4_1 or y4_2
                                                                                    ' qualify. p saves the matched key because the loop
                                                                                    ' below overwrites vPos1_1.
                                                                                    For v_7 As Integer = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                                                                                        myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik30(v_7, 0)
                                                                                        Select Case myGlobalData.vPos1_1
                                                                                            Case y4_1, y4_2
                                                                                                Dim p As Integer = myGlobalData.vPos1_1
                                                                                                For v_8 As Integer = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                    myGlobalData.vPos1_1 = myGlobalData.vPozicProtivnik20(v_8, 0)
                                                                                                    ' Only Protivnik20 rows with the same key p are
                                                                                                    ' used. Their columns 3, 4 and 5 hold three colour
                                                                                                    ' codes and column 1 holds a cell.
                                                                                                    If myGlobalData.vPos1_1 = p Then
                                                                                                        Dim y5_1 As Integer = myGlobalData.vPozicProtivnik20(v_8, 1)
                                                                                                        Dim Color6 As Integer = myGlobalData.vPozicProtivnik20(v_8, 3)
                                                                                                        Dim Color7 As Integer = myGlobalData.vPozicProtivnik20(v_8, 4)
                                                                                                        Dim Color8 As Integer = myGlobalData.vPozicProtivnik20(v_8, 5)
                                                                                                        ' The Protivnik20 row's column-1 cell must fail
                                                                                                        ' fAdvantage_prize_4Z.
                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(y5_1) Then
                                                                                                            Dim d As Integer = 0
                                                                                                            If d = 0 Then
                                                                                                                ' d becomes 1 when v_3's colour is any of the three
                                                                                                                ' Protivnik20 colours, and Color4 keeps that colour
                                                                                                                ' for the next test.
                                                                                                                Select Case Color1
                                                                                                                    Case Color6, Color7, Color8
                                                                                                                        d = 1
                                                                                                                        Color4 = Color1
                                                                                                                End Select
                                                                                                            End If
                                                                                                            If d = 1 Then
                                                                                                                Dim e As Integer = 0
                                                                                                                If e = 0 Then
                                                                                                                    ' v_5's colour must also be among the three and must
                                                                                                                    ' differ from v_3's colour, so the Protivnik20 row
                                                                                                                    ' must carry two distinct colours. For example, with
                                                                                                                    ' colours 2, 5 and 7, Color1=5 and Color3=2 pass,
                                                                                                                    ' but Color3=5 fails.
                                                                                                                    If Not Color3 = Color4 Then
                                                                                                                        Select Case Color3
                                                                                                                            Case Color6, Color7, Color8
                                                                                                                                e = 1
                                                                                                                        End Select
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If e = 1 Then
                                                                                                                    ' vPos1_1 still equals p here, since it was loaded
                                                                                                                    ' from this Protivnik20 row and compared with p, so
                                                                                                                    ' the stored result is that row's key. Return leaves
                                                                                                                    ' all the nested loops at once.
                                                                                                                    myGlobalData.vPozicIgrok = myGlobalData.vPos1_1
                                                                                                                    vFlag3 = 1 : Return
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                Next
                                                                                        End Select
                                                                                    Next
                                                                                End If
                                                                            Next
                                                                        End If
                                                                    End If
                                                                End If

                                                            End If
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' n picks the side: 2 uses the Igrok15 and Igrok24 tables with fAdvantage_loss and
    ''' fCheck_FineTuning2_3_Protivnik, and 1 uses the Protivnik15 and Protivnik24 tables with
    ''' fAdvantage_prize_4Z and fCheck_FineTuning2_3_Igrok. Any other n does nothing. Both branches
    ''' look for a 15-table row whose key and one of its column-1/column-2 cells each have a
    ''' qualifying 24-table row.
    ''' </summary>
    Private Sub f2_3_3(n As Integer)

        ' j receives the cell of the row's pair that the second 24-table row did not match.
        Dim j As Integer

        If n = 2 Then
            For i_1 As Integer = 0 To myGlobalData.vNumPozicIgrok15 - 1
                Dim z_1 As Integer = myGlobalData.vPozicIgrok15(i_1, 0) : Dim z_21 As Integer = myGlobalData.vPozicIgrok15(i_1, 1) : Dim z_32 As Integer = myGlobalData.vPozicIgrok15(i_1, 2)
                Dim z_45 As Integer = myGlobalData.vPozicIgrok15(i_1, 6) : Dim z_46 As Integer = myGlobalData.vPozicIgrok15(i_1, 7)
                Dim Color1 As Integer = myGlobalData.vPozicIgrok15(i_1, 3) : Dim t1 As Integer = myGlobalData.vPozicIgrok15(i_1, 8)
                ' Only columns 6 and 7 are tested against fAdvantage_loss here. The pair in
                ' columns 1 and 2 is checked indirectly, because each of those cells must key a
                ' 24-table row below.
                If Not myGlobalData.f2.fAdvantage_loss(z_45) And Not myGlobalData.f2.fAdvantage_loss(z_46) Then
                    For i_2 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                        Dim z_2 As Integer = myGlobalData.vPozicIgrok24(i_2, 0)
                        ' A Select Case with a single Case acts as an equality filter, keeping
                        ' only Igrok24 rows keyed by z_1.
                        Select Case z_2
                            Case z_1
                                Dim w21 As Integer = myGlobalData.vPozicIgrok24(i_2, 1)
                                Dim w23 As Integer = myGlobalData.vPozicIgrok24(i_2, 4)
                                Dim w24 As Integer = myGlobalData.vPozicIgrok24(i_2, 5)
                                Dim Color21 As Integer = myGlobalData.vPozicIgrok24(i_2, 2)
                                Dim Color22 As Integer = myGlobalData.vPozicIgrok24(i_2, 3)
                                ' z is the same value as the key z_1, and t2 is the column-6 flag
                                ' used in the final test.
                                Dim z As Integer = myGlobalData.vPozicIgrok24(i_2, 0) : Dim t2 As Integer = myGlobalData.vPozicIgrok24(i_2, 6)
                                ' The 15-row colour must differ from both 24-row colours, and none
                                ' of the three cells may pass either helper. Igrok "0" accepts the
                                ' row, while "+" also needs fCourseIsResolved_2(z, n). Because Or
                                ' and And do not short-circuit, every helper call here runs even
                                ' when an earlier operand has already decided the result.
                                If Color1 <> Color21 And Color1 <> Color22 And Not myGlobalData.f2.fAdvantage_loss(w21) And Not myGlobalData.f2.fAdvantage_loss(w23) And Not myGlobalData.f2.fAdvantage_loss(w24) _
                                        And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(w21) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(w23) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(w24) _
                                        And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And myGlobalData.f2.fCourseIsResolved_2(z, n)) Then
                                    ' This second scan of the same Igrok24 table looks for rows
                                    ' keyed by z_21 or z_32. z_2 is reused, so from here it holds
                                    ' the second row's key, which the Flag steps compare.
                                    For i_3 As Integer = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                        z_2 = myGlobalData.vPozicIgrok24(i_3, 0)
                                        Select Case z_2
                                            Case z_21, z_32
                                                Dim z2_1 As Integer = myGlobalData.vPozicIgrok24(i_3, 1)
                                                Dim z2_3 As Integer = myGlobalData.vPozicIgrok24(i_3, 4)
                                                Dim z2_4 As Integer = myGlobalData.vPozicIgrok24(i_3, 5)
                                                Dim Color2_1 As Integer = myGlobalData.vPozicIgrok24(i_3, 2)
                                                Dim Color2_2 As Integer = myGlobalData.vPozicIgrok24(i_3, 3)
                                                Dim z2 As Integer = myGlobalData.vPozicIgrok24(i_3, 0) : Dim t3 As Integer = myGlobalData.vPozicIgrok24(i_3, 6)
                                                ' These are the same checks as for the first 24 row,
                                                ' applied to the second row's cells and to
                                                ' fCourseIsResolved_2 on its key z2.
                                                If Color1 <> Color2_1 And Color1 <> Color2_2 And Not myGlobalData.f2.fAdvantage_loss(z2_1) And Not myGlobalData.f2.fAdvantage_loss(z2_3) And Not myGlobalData.f2.fAdvantage_loss(z2_4) _
                                                        And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(z2_1) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(z2_3) And Not myGlobalData.f2.fCheck_FineTuning2_3_Protivnik(z2_4) _
                                                        And (myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And myGlobalData.f2.fCourseIsResolved_2(z2, n)) Then
                                                    ' Picks the other cell of the pair. For example,
                                                    ' with z_21=14, z_32=22 and a matched key of 22, j
                                                    ' becomes 14. If z_21 equals z_32, the first test
                                                    ' wins and j is that same cell.
                                                    Dim Flag As Integer = 0
                                                    If Flag = 0 Then
                                                        If z_2 = z_21 Then
                                                            j = z_32
                                                            Flag = 1
                                                        End If
                                                    End If
                                                    If Flag = 0 Then
                                                        If z_2 = z_32 Then
                                                            j = z_21
                                                            Flag = 1
                                                        End If
                                                    End If
                                                    If Flag = 1 Then
                                                        ' And binds tighter than Or, so with Igrok "+" a row
                                                        ' passes if t1=1, or if t1=0 and both t2 and t3
                                                        ' equal 1. With Igrok "0" the flags are ignored.
                                                        If myGlobalData.Igrok = "0" Or myGlobalData.Igrok = "+" And (t1 = 1 Or t1 = 0 And t2 = 1 And t3 = 1) Then
                                                            ' The result is the unmatched cell j, not the key of
                                                            ' either 24 row.
                                                            myGlobalData.vPozicIgrok = j
                                                            vFlag3 = 1 : Return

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
        ' This mirrors the n = 2 branch on the Protivnik tables, with two differences: j itself
        ' must also fail fAdvantage_prize_4Z, and the result is one of the two 24-row keys rather
        ' than j.
        If n = 1 Then
            For i_1 As Integer = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                Dim z_1 As Integer = myGlobalData.vPozicProtivnik15(i_1, 0) : Dim z_21 As Integer = myGlobalData.vPozicProtivnik15(i_1, 1) : Dim z_32 As Integer = myGlobalData.vPozicProtivnik15(i_1, 2)
                Dim z_45 As Integer = myGlobalData.vPozicProtivnik15(i_1, 6) : Dim z_46 As Integer = myGlobalData.vPozicProtivnik15(i_1, 7)
                Dim Color1 As Integer = myGlobalData.vPozicProtivnik15(i_1, 3) : Dim t1 As Integer = myGlobalData.vPozicProtivnik15(i_1, 8)
                ' Columns 6 and 7 of the Protivnik15 row must both fail fAdvantage_prize_4Z before
                ' any Protivnik24 row is examined.
                If Not myGlobalData.f2.fAdvantage_prize_4Z(z_45) And Not myGlobalData.f2.fAdvantage_prize_4Z(z_46) Then
                    For i_2 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                        Dim z_2 As Integer = myGlobalData.vPozicProtivnik24(i_2, 0)
                        Select Case z_2
                            Case z_1
                                Dim w21 As Integer = myGlobalData.vPozicProtivnik24(i_2, 1)
                                Dim w23 As Integer = myGlobalData.vPozicProtivnik24(i_2, 4)
                                Dim w24 As Integer = myGlobalData.vPozicProtivnik24(i_2, 5)
                                Dim Color21 As Integer = myGlobalData.vPozicProtivnik24(i_2, 2)
                                Dim Color22 As Integer = myGlobalData.vPozicProtivnik24(i_2, 3)
                                Dim z As Integer = myGlobalData.vPozicProtivnik24(i_2, 0) : Dim t2 As Integer = myGlobalData.vPozicProtivnik24(i_2, 6)
                                ' The colour and helper tests follow the n = 2 branch, but they
                                ' use fAdvantage_prize_4Z and fCheck_FineTuning2_3_Igrok, with
                                ' Protivnik's "0" or "+" deciding whether fCourseIsResolved_2 must
                                ' also hold.
                                If Color1 <> Color21 And Color1 <> Color22 And Not myGlobalData.f2.fAdvantage_prize_4Z(w21) And Not myGlobalData.f2.fAdvantage_prize_4Z(w23) And Not myGlobalData.f2.fAdvantage_prize_4Z(w24) _
                                     And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(w21) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(w23) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(w24) _
                                     And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And myGlobalData.f2.fCourseIsResolved_2(z, n)) Then
                                    ' Rows keyed by either cell of the Protivnik15 pair qualify,
                                    ' and z_2 again takes the second row's key.
                                    For i_3 As Integer = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                        z_2 = myGlobalData.vPozicProtivnik24(i_3, 0)
                                        Select Case z_2
                                            Case z_21, z_32
                                                Dim z2_1 As Integer = myGlobalData.vPozicProtivnik24(i_3, 1)
                                                Dim z2_3 As Integer = myGlobalData.vPozicProtivnik24(i_3, 4)
                                                Dim z2_4 As Integer = myGlobalData.vPozicProtivnik24(i_3, 5)
                                                Dim Color2_1 As Integer = myGlobalData.vPozicProtivnik24(i_3, 2)
                                                Dim Color2_2 As Integer = myGlobalData.vPozicProtivnik24(i_3, 3)
                                                Dim z2 As Integer = myGlobalData.vPozicProtivnik24(i_3, 0) : Dim t3 As Integer = myGlobalData.vPozicProtivnik24(i_3, 6)
                                                If Color1 <> Color2_1 And Color1 <> Color2_2 And Not myGlobalData.f2.fAdvantage_prize_4Z(z2_1) And Not myGlobalData.f2.fAdvantage_prize_4Z(z2_3) And Not myGlobalData.f2.fAdvantage_prize_4Z(z2_4) _
                                                     And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(z2_1) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(z2_3) And Not myGlobalData.f2.fCheck_FineTuning2_3_Igrok(z2_4) _
                                                     And (myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And myGlobalData.f2.fCourseIsResolved_2(z2, n)) Then
                                                    ' The same selection as in the n = 2 branch: j is
                                                    ' the pair cell not matched by the second
                                                    ' Protivnik24 row.
                                                    Dim Flag As Integer = 0
                                                    If Flag = 0 Then
                                                        If z_2 = z_21 Then
                                                            j = z_32
                                                            Flag = 1
                                                        End If
                                                    End If
                                                    If Flag = 0 Then
                                                        If z_2 = z_32 Then
                                                            j = z_21
                                                            Flag = 1
                                                        End If
                                                    End If
                                                    If Flag = 1 Then
                                                        ' The unmatched cell j must itself fail
                                                        ' fAdvantage_prize_4Z before either key is chosen.
                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(j) Then
                                                            If myGlobalData.Protivnik = "0" Or myGlobalData.Protivnik = "+" And (t1 = 1 Or t1 = 0 And t2 = 1 And t3 = 1) Then
                                                                ' fCountSymbolsInRadius is called on both keys, the
                                                                ' first row's z and the second row's z2, each with
                                                                ' radius 1 and myGlobalData.Protivnik.
                                                                Dim z4 As Integer = myGlobalData.f2.fCountSymbolsInRadius(z, 1, myGlobalData.Protivnik)
                                                                Dim z3 As Integer = myGlobalData.f2.fCountSymbolsInRadius(z2, 1, myGlobalData.Protivnik)
                                                                ' The larger count wins, and a tie goes to z. For
                                                                ' example, counts of 3 and 3 give z, while 2 and 4
                                                                ' give z2.
                                                                If z4 >= z3 Then
                                                                    myGlobalData.vPozicIgrok = z
                                                                    vFlag3 = 1 : Return
                                                                End If
                                                                ' This is reached only when z3 is greater than z4.
                                                                ' Either way the method returns on the first
                                                                ' qualifying pair, so later rows are never compared.
                                                                myGlobalData.vPozicIgrok = z2
                                                                vFlag3 = 1 : Return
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

    End Sub

End Class
