Partial Public Class myPriv1

#Region "Ответ на запросы"

    ''' <summary>
    ''' Follows a chain of table rows, 20 to 13 to 20 to 24 to 15 to 20, where each link is keyed by
    ''' a value taken from the row before it. It stores the key of the first final 20 row that
    ''' survives every test. The loops nest depth-first, so in the worst case the work is the
    ''' product of the table sizes.
    ''' </summary>
    Private Sub fCombo172(ByVal n As Integer)
        'Игрок играет по короткой масти от молчащего

        'n=1 - младшая масть
        'n=2 - старшая масть

        If n = 2 Then
            ' Only n = 2 and n = 1 have a block, and the two Ifs are independent. Any other n
            ' returns at once with vFlag3 and vPozicIgrok untouched. Within a block the search
            ' order is lexicographic in i1, i2, i_z, i_at, s1 and i_vvvv. A candidate reached from
            ' a lower i1 therefore wins over any candidate reached from a higher i1, whatever the
            ' later indices are.
            Dim i1 As Integer
            ' Only rows 0 to vNumPozicIgrok20 - 1 are read. With a count of 0 the loop does not
            ' run and nothing is recorded.
            For i1 = 0 To myGlobalData.vNumPozicIgrok20 - 1

                Dim k1, v1 As Integer
                k1 = myGlobalData.vPozicIgrok20(i1, 0)
                ' Column 1 of the outer row gets no advantage test of its own at this level. It
                ' goes to fPosRoundPos together with the key, and otherwise it only has to equal
                ' one of the four values of a 13 row.
                v1 = myGlobalData.vPozicIgrok20(i1, 1)

                Dim vZn_k1, vZn_v1 As Integer
                vZn_k1 = myGlobalData.vPozicIgrok20(i1, 3)
                vZn_v1 = myGlobalData.vPozicIgrok20(i1, 4)
                Dim vDanger_k1 As Integer
                vDanger_k1 = myGlobalData.vPozicIgrok20(i1, 5)

                ' VB And does not short-circuit, so fAdvantage_loss(k1) runs even when
                ' fPosRoundPos returns False.
                If myGlobalData.f2.fPosRoundPos(k1, v1) And Not myGlobalData.f2.fAdvantage_loss(k1) Then
                    ' For every outer 20 row that passes, the 13 table is scanned again from row
                    ' 0. One 13 row can therefore serve several outer rows in turn, and the order
                    ' of the outer table decides which one is tried first.
                    Dim i2 As Integer
                    For i2 = 0 To myGlobalData.vNumPozicIgrok13 - 1
                        Dim k2 As Integer
                        ' Column 0 of the 13 row is one of the four values that v1 is matched
                        ' against, alongside columns 3, 4 and 5. Any of the four can be the link.
                        k2 = myGlobalData.vPozicIgrok13(i2, 0)

                        Dim vZn_k2, vZn_v2 As Integer
                        vZn_k2 = myGlobalData.vPozicIgrok13(i2, 3)
                        vZn_v2 = myGlobalData.vPozicIgrok13(i2, 4)
                        Dim vDanger_k2 As Integer
                        vDanger_k2 = myGlobalData.vPozicIgrok13(i2, 5)

                        ' Example: a 13 row with k2 = 3, vZn_k2 = 5, vZn_v2 = 7 and vDanger_k2 = 9
                        ' matches when v1 is 3, 5, 7 or 9. With v1 = 6 no Case applies, and the
                        ' scan moves to the next 13 row without any call into f2.
                        Select Case v1
                            Case k2, vZn_k2, vZn_v2, vDanger_k2
                                'относительно хозяйской масти младшая масть короток
                                Dim k3, vZn_k3, vZn_v3, vDanger_k3 As Integer
                                k3 = myGlobalData.vPozicIgrok13(i2, 0)
                                vZn_k3 = myGlobalData.vPozicIgrok13(i2, 3)
                                vZn_v3 = myGlobalData.vPozicIgrok13(i2, 4)
                                vDanger_k3 = myGlobalData.vPozicIgrok13(i2, 5)

                                ' Columns 8 and 9 are read only for 13 rows that already matched
                                ' v1. They are tested before the three remaining values are worked
                                ' out, so a failing pair spares the whole second pass for this
                                ' row.
                                Dim vDanger_v_k2 As Integer : vDanger_v_k2 = myGlobalData.vPozicIgrok13(i2, 8)
                                Dim vDanger_v_v2 As Integer : vDanger_v_v2 = myGlobalData.vPozicIgrok13(i2, 9)

                                ' Both danger columns 8 and 9 of the 13 row must pass. If either
                                ' fails, this 13 row is skipped and the scan of the 13 table
                                ' continues.
                                If Not myGlobalData.f2.fAdvantage_loss(vDanger_v_k2) And Not myGlobalData.f2.fAdvantage_loss(vDanger_v_v2) Then

                                    'одна опасная масть младшая
                                    Dim jjj1 As Integer = 0
                                    ' The chain flags are reset on every pass: jjj1, iiii and
                                    ' iiiiii get = 0 in their Dim, and ss1, sa4 and sb4 are
                                    ' assigned 0 before their tests. A Dim inside a loop body
                                    ' without an initializer keeps its value from the previous
                                    ' pass. Without the reset, a flag left at 1 by an earlier row
                                    ' would make the chains below skip all their tests.
                                    Dim m1, z1, x1 As Integer


                                    ' The four tests act as an If/ElseIf chain guarded by jjj1. v1
                                    ' matched one of k2, vZn_k2, vZn_v2 and vDanger_k2 in the Case
                                    ' list above, and m1, z1 and x1 receive the other three in
                                    ' that order. Example: v1 = vZn_v2 gives m1 = k2, z1 = vZn_k2,
                                    ' x1 = vDanger_k2. If v1 equals more than one of the four, the
                                    ' earliest test wins.
                                    If jjj1 = 0 Then
                                        ' Worked with the row above (k2 = 3, vZn_k2 = 5, vZn_v2 =
                                        ' 7, vDanger_k2 = 9), v1 = 3 takes this branch and gives
                                        ' m1 = 5, z1 = 7, x1 = 9. The second pass then looks only
                                        ' for 20 rows keyed 5, 7 or 9.
                                        If v1 = k2 Then
                                            'снимаем короткие масти
                                            m1 = vZn_k2
                                            z1 = vZn_v2
                                            x1 = vDanger_k2
                                            jjj1 = 1
                                        End If
                                    End If
                                    If jjj1 = 0 Then
                                        If v1 = vZn_k2 Then
                                            'снимаем короткие масти
                                            m1 = k2
                                            z1 = vZn_v2
                                            x1 = vDanger_k2
                                            jjj1 = 1
                                        End If
                                    End If
                                    If jjj1 = 0 Then
                                        ' This test is reached only when v1 differs from both k2
                                        ' and vZn_k2. If a 13 row repeats a value, the linked
                                        ' value itself can survive. Example: k2 = 3, vZn_k2 = 5,
                                        ' vZn_v2 = 3, vDanger_k2 = 9 and v1 = 3 stop at the first
                                        ' test with m1 = 5, z1 = 3, x1 = 9. The second pass may
                                        ' then return to rows keyed 3.
                                        If v1 = vZn_v2 Then
                                            'снимаем короткие масти
                                            m1 = k2
                                            z1 = vZn_k2
                                            x1 = vDanger_k2
                                            jjj1 = 1
                                        End If
                                    End If
                                    If jjj1 = 0 Then
                                        ' With the example row, v1 = 9 gets past the first three
                                        ' tests and lands here, giving m1 = 3, z1 = 5, x1 = 7.
                                        If v1 = vDanger_k2 Then
                                            'снимаем короткие масти
                                            m1 = k2
                                            z1 = vZn_k2
                                            x1 = vZn_v2
                                            jjj1 = 1
                                        End If
                                    End If

                                    ' The Case list guarantees that one of the four tests matched,
                                    ' so jjj1 is always 1 at this point. The same holds for iiii,
                                    ' ss1 and iiiiii further down, because each is preceded by a
                                    ' Case list over exactly the values its chain tests.
                                    If jjj1 = 1 Then
                                        If 1 = 1 Then
                                            'снимаем короткие масти
                                            Dim i_z As Integer
                                            ' This is a second pass over the same 20 table, now
                                            ' for rows keyed by the three remaining values. The
                                            ' outer row can match again if its own key equals one
                                            ' of them.
                                            For i_z = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                ' k_z1 is compared with m1, z1 and x1, which stay
                                                ' fixed for the current 13 row. The scan restarts at
                                                ' row 0 of the 20 table for every 13 row that gets
                                                ' this far.
                                                Dim k_z1 As Integer
                                                k_z1 = myGlobalData.vPozicIgrok20(i_z, 0)
                                                Select Case k_z1
                                                    Case m1, z1, x1
                                                        Dim k_z, v_z As Integer
                                                        k_z = myGlobalData.vPozicIgrok20(i_z, 0)
                                                        v_z = myGlobalData.vPozicIgrok20(i_z, 1)

                                                        Dim vZn_k_z, vZn_v_z As Integer
                                                        vZn_k_z = myGlobalData.vPozicIgrok20(i_z, 3)
                                                        vZn_v_z = myGlobalData.vPozicIgrok20(i_z, 4)
                                                        Dim vDanger_k_z As Integer
                                                        vDanger_k_z = myGlobalData.vPozicIgrok20(i_z, 5)

                                                        ' Here fAdvantage_loss reads column 1 of the row
                                                        ' (v_z), while the outer test read the key in column
                                                        ' 0. A row kept as an outer row can therefore be
                                                        ' dropped when it is met again on this pass. The key
                                                        ' k_z goes only to fPosRoundPos and, as k_z1, picks
                                                        ' wz and wz2.
                                                        If myGlobalData.f2.fPosRoundPos(k_z, v_z) And Not myGlobalData.f2.fAdvantage_loss(v_z) Then
                                                            Dim iiii As Integer = 0
                                                            Dim wz, wz2 As Integer

                                                            ' This repeats the pattern one level down. k_z1 is
                                                            ' one of m1, z1 and x1, and wz and wz2 take the
                                                            ' other two. Example: k_z1 = z1 gives wz = m1, wz2 =
                                                            ' x1.
                                                            If iiii = 0 Then
                                                                ' Continuing with m1 = 5, z1 = 7, x1 = 9, a row
                                                                ' keyed 5 gives wz = 7 and wz2 = 9. A row keyed 9
                                                                ' passes the first two tests and gives wz = 5 and
                                                                ' wz2 = 7 at the third.
                                                                If k_z1 = m1 Then
                                                                    'снимаем короткие масти
                                                                    wz = z1
                                                                    wz2 = x1
                                                                    iiii = 1
                                                                End If
                                                            End If
                                                            If iiii = 0 Then
                                                                ' A row keyed with a value equal to both m1 and z1
                                                                ' never reaches this test, because the first test
                                                                ' already set iiii. Example: m1 = z1 = 4, x1 = 9 and
                                                                ' k_z1 = 4 give wz = 4 and wz2 = 9. wz then equals
                                                                ' the row's own key, and the 24 search may pick rows
                                                                ' keyed 4.
                                                                If k_z1 = z1 Then
                                                                    'снимаем короткие масти
                                                                    wz = m1
                                                                    wz2 = x1
                                                                    iiii = 1
                                                                End If
                                                            End If
                                                            If iiii = 0 Then
                                                                If k_z1 = x1 Then
                                                                    'снимаем короткие масти
                                                                    wz = m1
                                                                    wz2 = z1
                                                                    iiii = 1
                                                                End If
                                                            End If


                                                            ' From here on only wz and wz2 carry the 13 chain
                                                            ' forward. m1, z1, x1 and k_z1 are not read by the
                                                            ' deeper levels.
                                                            If iiii = 1 Then
                                                                If 1 = 1 Then
                                                                    'снимаем одну масть
                                                                    Dim i_at As Integer

                                                                    ' Only 24 rows keyed by wz or wz2 are used. Column 1
                                                                    ' is vpa. Columns 2 and 3 are later matched against
                                                                    ' the 15 row's column 3. Columns 4 and 5 form the
                                                                    ' danger pair that is checked against the 15 row and
                                                                    ' against vvok.
                                                                    For i_at = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                                        ' For each 20 row that survives the second pass, the
                                                                        ' 24 table is scanned again from row 0. The same 24
                                                                        ' row can therefore be tried under several different
                                                                        ' 20 rows and 13 rows.
                                                                        Dim kat As Integer
                                                                        kat = myGlobalData.vPozicIgrok24(i_at, 0)
                                                                        Select Case kat
                                                                            Case wz, wz2
                                                                                Dim vpa As Integer
                                                                                ' vpa is tested twice below. fAdvantage_loss must
                                                                                ' return False for it just after this block. Much
                                                                                ' later it must also appear in column 6 or column 7
                                                                                ' of the chosen 15 row, where it picks ckoz_pv4.
                                                                                vpa = myGlobalData.vPozicIgrok24(i_at, 1)
                                                                                Dim dang_vpa As Integer : dang_vpa = myGlobalData.vPozicIgrok24(i_at, 4)
                                                                                Dim vd_vpa As Integer : vd_vpa = myGlobalData.vPozicIgrok24(i_at, 5)
                                                                                Dim i_vpa, j_vpa As Integer
                                                                                ' Example: i_vpa = 3 and j_vpa = 4 let through only
                                                                                ' 15 rows whose column 3 is 3 or 4, and only when
                                                                                ' their danger pair differs from this row's pair.
                                                                                i_vpa = myGlobalData.vPozicIgrok24(i_at, 2)
                                                                                j_vpa = myGlobalData.vPozicIgrok24(i_at, 3)

                                                                                Dim vpa_k4 As Integer
                                                                                vpa_k4 = myGlobalData.vPozicIgrok24(i_at, 0)

                                                                                ' This test comes before the partner value is found
                                                                                ' and before any 15 row is read. A 24 row whose vpa
                                                                                ' fails costs a single call and is dropped, and the
                                                                                ' i_at loop goes on.
                                                                                If Not myGlobalData.f2.fAdvantage_loss(vpa) Then
                                                                                    Dim ss1 As Integer
                                                                                    Dim v_vpa As Integer

                                                                                    ss1 = 0
                                                                                    ' The Case above ensures kat is wz or wz2, and v_vpa
                                                                                    ' becomes the other one. If wz equals wz2, the first
                                                                                    ' test wins and v_vpa equals kat.
                                                                                    If ss1 = 0 Then
                                                                                        ' Example with wz = 7 and wz2 = 9: a 24 row keyed 7
                                                                                        ' gives v_vpa = 9, and one keyed 9 gives v_vpa = 7.
                                                                                        ' The partner is always the value from the 13 chain
                                                                                        ' that did not key this 24 row, unless wz equals
                                                                                        ' wz2.
                                                                                        If kat = wz Then
                                                                                            v_vpa = wz2
                                                                                            ss1 = 1
                                                                                        End If
                                                                                    End If
                                                                                    If ss1 = 0 Then
                                                                                        If kat = wz2 Then
                                                                                            v_vpa = wz
                                                                                            ss1 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If ss1 = 1 Then
                                                                                        ' The partner value v_vpa is tested with
                                                                                        ' fAdvantage_loss_2, not with the fAdvantage_loss
                                                                                        ' already applied to vpa.
                                                                                        If Not myGlobalData.f2.fAdvantage_loss_2(v_vpa) Then
                                                                                            Dim s1 As Integer
                                                                                            ' The 15 table is scanned in full for every 24 row
                                                                                            ' that passes both tests. Rows are picked by an
                                                                                            ' equality test on column 0 rather than by a Select
                                                                                            ' Case.
                                                                                            For s1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                'массив с которого ходить
                                                                                                Dim k_pa As Integer

                                                                                                k_pa = myGlobalData.vPozicIgrok15(s1, 0)

                                                                                                ' vpa_k4 is column 0 of the current 24 row, the same
                                                                                                ' value as kat. So only 15 rows keyed like that 24
                                                                                                ' row take part.
                                                                                                If k_pa = vpa_k4 Then
                                                                                                    ' From the 15 row, columns 1 and 2 key the final 20
                                                                                                    ' search, column 3 is compared with the 24 row, and
                                                                                                    ' columns 6 and 7 form its danger pair.
                                                                                                    Dim pa, va As Integer
                                                                                                    ' pa is read again from column 0 and so equals k_pa,
                                                                                                    ' vpa_k4 and kat for every row that gets here.
                                                                                                    pa = myGlobalData.vPozicIgrok15(s1, 0)
                                                                                                    va = myGlobalData.vPozicIgrok15(s1, 1)

                                                                                                    Dim vZn_pa As Integer
                                                                                                    vZn_pa = myGlobalData.vPozicIgrok15(s1, 2)

                                                                                                    Dim vDanger_v_pa, vDanger_v_va As Integer
                                                                                                    ' Columns 6 and 7 are used twice. Just below, as a
                                                                                                    ' pair, they must differ from the 24 row's pair in
                                                                                                    ' columns 4 and 5. Later vpa must equal one of them,
                                                                                                    ' and the other one becomes ckoz_pv4.
                                                                                                    vDanger_v_pa = myGlobalData.vPozicIgrok15(s1, 6)
                                                                                                    vDanger_v_va = myGlobalData.vPozicIgrok15(s1, 7)

                                                                                                    Dim v_pa As Integer
                                                                                                    ' v_pa takes part only in the ElseIf test that
                                                                                                    ' follows. It plays no role in the final 20 search
                                                                                                    ' or the move-level tests.
                                                                                                    v_pa = myGlobalData.vPozicIgrok15(s1, 3)

                                                                                                    ' And binds tighter than Or, so this reads (6 = 4
                                                                                                    ' and 7 = 5) or (6 = 5 and 7 = 4). It compares the
                                                                                                    ' 15 row's danger pair in columns 6 and 7 with the
                                                                                                    ' 24 row's pair in columns 4 and 5, in either order.
                                                                                                    ' A match lands in the empty Then branch, which
                                                                                                    ' drops the row. Only when the pairs differ does the
                                                                                                    ' ElseIf require column 3 of the 15 row to equal
                                                                                                    ' column 2 or column 3 of the 24 row. Example: pair
                                                                                                    ' (7, 9) against (9, 7) is skipped even if column 3
                                                                                                    ' matches.
                                                                                                    If vDanger_v_pa = dang_vpa And vDanger_v_va = vd_vpa Or vDanger_v_pa = vd_vpa And vDanger_v_va = dang_vpa Then
                                                                                                    ElseIf v_pa = i_vpa Or v_pa = j_vpa Then

                                                                                                        'найдена 15-ая позиция у которой
                                                                                                        Dim i_vvvv As Integer
                                                                                                        ' This is a third pass over the 20 table, for rows
                                                                                                        ' keyed by va or vZn_pa. wvv then takes the other of
                                                                                                        ' the two and must not show fAdvantage_loss.
                                                                                                        For i_vvvv = 0 To myGlobalData.vNumPozicIgrok20 - 1
                                                                                                            ' The 20 table is scanned from row 0 again for every
                                                                                                            ' 15 row that passes. Within one call, a single 20
                                                                                                            ' row can thus appear as the outer link, in the
                                                                                                            ' second pass and as the recorded move.
                                                                                                            Dim vktva As Integer
                                                                                                            vktva = myGlobalData.vPozicIgrok20(i_vvvv, 0)
                                                                                                            Select Case vktva
                                                                                                                ' Example: a 15 row with va = 11 and vZn_pa = 12
                                                                                                                ' accepts 20 rows keyed 11 or 12. A row keyed 12
                                                                                                                ' then gives wvv = 11.
                                                                                                                Case va, vZn_pa
                                                                                                                    Dim vvok, vvov As Integer
                                                                                                                    vvok = myGlobalData.vPozicIgrok20(i_vvvv, 0)
                                                                                                                    vvov = myGlobalData.vPozicIgrok20(i_vvvv, 1)

                                                                                                                    Dim vvo_zn_k, vvo_zn_v, vvo_danger_k As Integer
                                                                                                                    vvo_zn_k = myGlobalData.vPozicIgrok20(i_vvvv, 3)
                                                                                                                    vvo_zn_v = myGlobalData.vPozicIgrok20(i_vvvv, 4)
                                                                                                                    vvo_danger_k = myGlobalData.vPozicIgrok20(i_vvvv, 5)

                                                                                                                    ' This row must pass fPosRoundPos and must not show
                                                                                                                    ' fAdvantage_loss in column 1. Its key vvok is the
                                                                                                                    ' move that gets recorded if the danger-pair tests
                                                                                                                    ' below pass.
                                                                                                                    If myGlobalData.f2.fPosRoundPos(vvok, vvov) And Not myGlobalData.f2.fAdvantage_loss(vvov) Then
                                                                                                                        'найдена 20-я позиция
                                                                                                                        Dim iiiiii As Integer = 0
                                                                                                                        Dim wvv As Integer
                                                                                                                        If iiiiii = 0 Then
                                                                                                                            ' If va equals vZn_pa, the first test wins and wvv
                                                                                                                            ' equals vktva. fAdvantage_loss below is then
                                                                                                                            ' applied to the row's own key rather than to a
                                                                                                                            ' different value.
                                                                                                                            If vktva = va Then
                                                                                                                                wvv = vZn_pa
                                                                                                                                iiiiii = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If iiiiii = 0 Then
                                                                                                                            If vktva = vZn_pa Then
                                                                                                                                wvv = va
                                                                                                                                iiiiii = 1
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                        If iiiiii = 1 Then
                                                                                                                            ' If wvv fails, only this 20 row is dropped. The
                                                                                                                            ' i_vvvv loop goes on with the same 15 and 24 rows.
                                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(wvv) Then
                                                                                                                                Dim sa4 As Integer
                                                                                                                                Dim ckoz_dv4 As Integer

                                                                                                                                ' These two tests, unlike the earlier chains, can
                                                                                                                                ' both fail. vvok must equal one member of the 24
                                                                                                                                ' row's danger pair (dang_vpa or vd_vpa). Otherwise
                                                                                                                                ' sa4 stays 0 and this 20 row is dropped, while the
                                                                                                                                ' scan of the 20 table goes on.
                                                                                                                                sa4 = 0
                                                                                                                                If sa4 = 0 Then
                                                                                                                                    ' Together with the Case above, vvok must equal va
                                                                                                                                    ' or vZn_pa from the 15 row and also dang_vpa or
                                                                                                                                    ' vd_vpa from the 24 row. Example: pair (4, 8)
                                                                                                                                    ' accepts a final row keyed 4 or 8, and key 8 sets
                                                                                                                                    ' ckoz_dv4 = 4. A key of 6 fails both tests. If the
                                                                                                                                    ' pair holds the same value twice, the first test
                                                                                                                                    ' wins.
                                                                                                                                    If dang_vpa = vvok Then
                                                                                                                                        ckoz_dv4 = vd_vpa
                                                                                                                                        sa4 = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If sa4 = 0 Then
                                                                                                                                    If vd_vpa = vvok Then
                                                                                                                                        ckoz_dv4 = dang_vpa
                                                                                                                                        sa4 = 1
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                                If sa4 = 1 Then
                                                                                                                                    If 1 = 1 Then
                                                                                                                                        Dim sb4 As Integer
                                                                                                                                        Dim ckoz_pv4 As Integer

                                                                                                                                        ' vpa, column 1 of the 24 row, must likewise be one
                                                                                                                                        ' member of the 15 row's danger pair in columns 6
                                                                                                                                        ' and 7. The other member becomes ckoz_pv4 and must
                                                                                                                                        ' not show fAdvantage_loss. Example: pair (4, 8)
                                                                                                                                        ' with vpa = 8 gives ckoz_pv4 = 4. If vpa is in
                                                                                                                                        ' neither column, sb4 stays 0 and nothing is
                                                                                                                                        ' recorded.
                                                                                                                                        sb4 = 0
                                                                                                                                        If sb4 = 0 Then
                                                                                                                                            ' If columns 6 and 7 both equal vpa, the first test
                                                                                                                                            ' wins and ckoz_pv4 equals vpa itself. That value
                                                                                                                                            ' has already passed fAdvantage_loss at the 24
                                                                                                                                            ' level.
                                                                                                                                            If vDanger_v_pa = vpa Then
                                                                                                                                                ckoz_pv4 = vDanger_v_va
                                                                                                                                                sb4 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If sb4 = 0 Then
                                                                                                                                            If vDanger_v_va = vpa Then
                                                                                                                                                ckoz_pv4 = vDanger_v_pa
                                                                                                                                                sb4 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        ' End-to-end example: an outer row with column 1 = 3
                                                                                                                                        ' links the 13 row (3, 5, 7, 9), giving 5, 7, 9. A
                                                                                                                                        ' row keyed 5 gives wz = 7, wz2 = 9. A 24 row keyed
                                                                                                                                        ' 7 with vpa = 4 and pair (4, 8) gives v_vpa = 9. A
                                                                                                                                        ' 15 row keyed 7 has columns 1 and 2 = 8 and 12,
                                                                                                                                        ' pair (4, 6), and column 3 equal to column 2 or 3
                                                                                                                                        ' of the 24 row. A final row keyed 8 gives wvv = 12,
                                                                                                                                        ' ckoz_dv4 = 4 and ckoz_pv4 = 6, and 8 is recorded
                                                                                                                                        ' if the tests below pass.
                                                                                                                                        If sb4 = 1 Then
                                                                                                                                            ' A failure of ckoz_pv4 or of the move-level tests
                                                                                                                                            ' drops only this final 20 row. The 15 and 24 rows
                                                                                                                                            ' stay in play for the next rows of the i_vvvv loop.
                                                                                                                                            If Not myGlobalData.f2.fAdvantage_loss(ckoz_pv4) Then
                                                                                                                                                ' The parentheses group only the Igrok test. The
                                                                                                                                                ' move needs fCourseIsResolved_2 for suit n, and
                                                                                                                                                ' then one of two things: Igrok is "+" and
                                                                                                                                                ' fCheck_DangerousCagesAtDagger is False for vvok,
                                                                                                                                                ' or Igrok is "0", which skips the dagger check. Any
                                                                                                                                                ' other Igrok value rejects every candidate. VB And
                                                                                                                                                ' and Or do not short-circuit, so every call in this
                                                                                                                                                ' line runs whatever the earlier results are.
                                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vvok, n) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vvok) Or myGlobalData.Igrok = "0") Then
                                                                                                                                                    ' The recorded move is the key in column 0 of the
                                                                                                                                                    ' last 20 row matched, not a value from the 24 or 15
                                                                                                                                                    ' rows. Exit Sub leaves every loop at once, so the
                                                                                                                                                    ' first candidate in table order wins and later rows
                                                                                                                                                    ' are never examined.
                                                                                                                                                    myGlobalData.vPozicIgrok = vvok
                                                                                                                                                    ' The flag and vPozicIgrok are written together and
                                                                                                                                                    ' only on success. When no candidate survives, both
                                                                                                                                                    ' keep whatever value the caller left in them.
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                    Exit Sub
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                            End Select
                                                                                                        Next i_vvvv
                                                                                                    End If
                                                                                                End If
                                                                                            Next s1
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next i_at
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next i_z
                                        End If
                                    End If
                                End If
                        End Select

                    Next i2
                End If
            Next i1
        End If

        ' This mirrors the senior-suit search over the opponent's tables. fAdvantage_prize_4Z
        ' replaces fAdvantage_loss and fAdvantage_prize_4Z_2 replaces fAdvantage_loss_2. The only
        ' other difference is the extra suit check before the move is recorded.
        If n = 1 Then
            ' The two blocks share no locals. Each If block declares its own i1, k1 and the rest,
            ' so nothing worked out under n = 2 carries over to this search.
            Dim i1 As Integer
            ' With vNumPozicProtivnik20 = 0, this loop and both later passes over the opponent's
            ' 20 table do nothing, so no move is recorded for n = 1.
            For i1 = 0 To myGlobalData.vNumPozicProtivnik20 - 1

                Dim k1, v1 As Integer
                k1 = myGlobalData.vPozicProtivnik20(i1, 0)
                v1 = myGlobalData.vPozicProtivnik20(i1, 1)

                Dim vZn_k1, vZn_v1 As Integer
                vZn_k1 = myGlobalData.vPozicProtivnik20(i1, 3)
                vZn_v1 = myGlobalData.vPozicProtivnik20(i1, 4)
                Dim vDanger_k1 As Integer
                vDanger_k1 = myGlobalData.vPozicProtivnik20(i1, 5)

                ' The row is kept only when fAdvantage_prize_4Z returns False for its key in
                ' column 0. The second and final passes below apply the same call to column 1
                ' instead.
                If myGlobalData.f2.fPosRoundPos(k1, v1) And Not myGlobalData.f2.fAdvantage_prize_4Z(k1) Then
                    Dim i2 As Integer
                    ' For every opponent 20 row that passes, the opponent's 13 table is scanned
                    ' again from row 0.
                    For i2 = 0 To myGlobalData.vNumPozicProtivnik13 - 1
                        Dim k2 As Integer
                        k2 = myGlobalData.vPozicProtivnik13(i2, 0)

                        Dim vZn_k2, vZn_v2 As Integer
                        vZn_k2 = myGlobalData.vPozicProtivnik13(i2, 3)
                        vZn_v2 = myGlobalData.vPozicProtivnik13(i2, 4)
                        Dim vDanger_k2 As Integer
                        vDanger_k2 = myGlobalData.vPozicProtivnik13(i2, 5)

                        ' Example: an opponent 13 row with k2 = 2, vZn_k2 = 6, vZn_v2 = 10 and
                        ' vDanger_k2 = 14 links any outer row whose column 1 is 2, 6, 10 or 14.
                        Select Case v1
                            Case k2, vZn_k2, vZn_v2, vDanger_k2
                                'относительно хозяйской масти младшая масть короток
                                Dim k3, vZn_k3, vZn_v3, vDanger_k3 As Integer
                                k3 = myGlobalData.vPozicProtivnik13(i2, 0)
                                vZn_k3 = myGlobalData.vPozicProtivnik13(i2, 3)
                                vZn_v3 = myGlobalData.vPozicProtivnik13(i2, 4)
                                vDanger_k3 = myGlobalData.vPozicProtivnik13(i2, 5)

                                Dim vDanger_v_k2 As Integer : vDanger_v_k2 = myGlobalData.vPozicProtivnik13(i2, 8)
                                Dim vDanger_v_v2 As Integer : vDanger_v_v2 = myGlobalData.vPozicProtivnik13(i2, 9)

                                ' fAdvantage_prize_4Z must return False for both column 8 and
                                ' column 9. A single True drops this 13 row, and the i2 loop goes
                                ' on.
                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vDanger_v_k2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vDanger_v_v2) Then

                                    'одна опасная масть младшая
                                    Dim jjj1 As Integer = 0
                                    Dim m1, z1, x1 As Integer


                                    If jjj1 = 0 Then
                                        ' With that row, v1 = 2 stops here with m1 = 6, z1 = 10,
                                        ' x1 = 14. v1 = 6 falls through to the second test and
                                        ' yields m1 = 2, z1 = 10, x1 = 14.
                                        If v1 = k2 Then
                                            'снимаем короткие масти
                                            m1 = vZn_k2
                                            z1 = vZn_v2
                                            x1 = vDanger_k2
                                            jjj1 = 1
                                        End If
                                    End If
                                    If jjj1 = 0 Then
                                        If v1 = vZn_k2 Then
                                            'снимаем короткие масти
                                            m1 = k2
                                            z1 = vZn_v2
                                            x1 = vDanger_k2
                                            jjj1 = 1
                                        End If
                                    End If
                                    If jjj1 = 0 Then
                                        If v1 = vZn_v2 Then
                                            'снимаем короткие масти
                                            m1 = k2
                                            z1 = vZn_k2
                                            x1 = vDanger_k2
                                            jjj1 = 1
                                        End If
                                    End If
                                    If jjj1 = 0 Then
                                        If v1 = vDanger_k2 Then
                                            'снимаем короткие масти
                                            m1 = k2
                                            z1 = vZn_k2
                                            x1 = vZn_v2
                                            jjj1 = 1
                                        End If
                                    End If

                                    If jjj1 = 1 Then
                                        If 1 = 1 Then
                                            'снимаем короткие масти
                                            Dim i_z As Integer
                                            ' In the example with m1 = 2, z1 = 10 and x1 = 14,
                                            ' this pass over the opponent's 20 table keeps only
                                            ' rows keyed 2, 10 or 14. The outer row itself is
                                            ' among them if its key is one of these.
                                            For i_z = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                Dim k_z1 As Integer
                                                k_z1 = myGlobalData.vPozicProtivnik20(i_z, 0)
                                                Select Case k_z1
                                                    Case m1, z1, x1
                                                        Dim k_z, v_z As Integer
                                                        k_z = myGlobalData.vPozicProtivnik20(i_z, 0)
                                                        v_z = myGlobalData.vPozicProtivnik20(i_z, 1)

                                                        Dim vZn_k_z, vZn_v_z As Integer
                                                        vZn_k_z = myGlobalData.vPozicProtivnik20(i_z, 3)
                                                        vZn_v_z = myGlobalData.vPozicProtivnik20(i_z, 4)
                                                        Dim vDanger_k_z As Integer
                                                        vDanger_k_z = myGlobalData.vPozicProtivnik20(i_z, 5)

                                                        ' Like the outer test, this pairs fPosRoundPos with
                                                        ' a negated fAdvantage_prize_4Z, but the call reads
                                                        ' column 1 here. An outer row accepted on its key
                                                        ' can therefore be rejected when it comes up again
                                                        ' in this pass.
                                                        If myGlobalData.f2.fPosRoundPos(k_z, v_z) And Not myGlobalData.f2.fAdvantage_prize_4Z(v_z) Then
                                                            Dim iiii As Integer = 0
                                                            Dim wz, wz2 As Integer

                                                            If iiii = 0 Then
                                                                ' Continuing with m1 = 2, z1 = 10, x1 = 14: a row
                                                                ' keyed 10 fails this test, and the second test
                                                                ' gives wz = 2 and wz2 = 14.
                                                                If k_z1 = m1 Then
                                                                    'снимаем короткие масти
                                                                    wz = z1
                                                                    wz2 = x1
                                                                    iiii = 1
                                                                End If
                                                            End If
                                                            If iiii = 0 Then
                                                                If k_z1 = z1 Then
                                                                    'снимаем короткие масти
                                                                    wz = m1
                                                                    wz2 = x1
                                                                    iiii = 1
                                                                End If
                                                            End If
                                                            If iiii = 0 Then
                                                                If k_z1 = x1 Then
                                                                    'снимаем короткие масти
                                                                    wz = m1
                                                                    wz2 = z1
                                                                    iiii = 1
                                                                End If
                                                            End If


                                                            If iiii = 1 Then
                                                                If 1 = 1 Then
                                                                    'снимаем одну масть
                                                                    Dim i_at As Integer

                                                                    ' For each second-pass row that survives, the
                                                                    ' opponent's 24 table is scanned from row 0. Only
                                                                    ' rows keyed wz or wz2 (2 or 14 in the example) go
                                                                    ' further.
                                                                    For i_at = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                                        Dim kat As Integer
                                                                        kat = myGlobalData.vPozicProtivnik24(i_at, 0)
                                                                        Select Case kat
                                                                            Case wz, wz2
                                                                                Dim vpa As Integer
                                                                                vpa = myGlobalData.vPozicProtivnik24(i_at, 1)
                                                                                Dim dang_vpa As Integer : dang_vpa = myGlobalData.vPozicProtivnik24(i_at, 4)
                                                                                Dim vd_vpa As Integer : vd_vpa = myGlobalData.vPozicProtivnik24(i_at, 5)
                                                                                Dim i_vpa, j_vpa As Integer
                                                                                i_vpa = myGlobalData.vPozicProtivnik24(i_at, 2)
                                                                                j_vpa = myGlobalData.vPozicProtivnik24(i_at, 3)

                                                                                Dim vpa_k4 As Integer
                                                                                vpa_k4 = myGlobalData.vPozicProtivnik24(i_at, 0)

                                                                                ' vpa must give False from fAdvantage_prize_4Z
                                                                                ' before the partner value is worked out. Otherwise
                                                                                ' the 24 row is dropped without reading the 15
                                                                                ' table.
                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(vpa) Then
                                                                                    Dim ss1 As Integer
                                                                                    Dim v_vpa As Integer

                                                                                    ss1 = 0
                                                                                    If ss1 = 0 Then
                                                                                        If kat = wz Then
                                                                                            v_vpa = wz2
                                                                                            ss1 = 1
                                                                                        End If
                                                                                    End If
                                                                                    ' With wz = 2 and wz2 = 14, a 24 row keyed 14 misses
                                                                                    ' the first test and gets v_vpa = 2 here.
                                                                                    If ss1 = 0 Then
                                                                                        If kat = wz2 Then
                                                                                            v_vpa = wz
                                                                                            ss1 = 1
                                                                                        End If
                                                                                    End If

                                                                                    If ss1 = 1 Then
                                                                                        ' vpa and its partner must both return False, each
                                                                                        ' through its own call, before any opponent 15 row
                                                                                        ' is read.
                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z_2(v_vpa) Then
                                                                                            Dim s1 As Integer
                                                                                            For s1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                'массив с которого ходить
                                                                                                Dim k_pa As Integer

                                                                                                k_pa = myGlobalData.vPozicProtivnik15(s1, 0)

                                                                                                ' Only opponent 15 rows with the same key as this 24
                                                                                                ' row continue. If none has that key, the i_at loop
                                                                                                ' simply moves to the next 24 row.
                                                                                                If k_pa = vpa_k4 Then
                                                                                                    Dim pa, va As Integer
                                                                                                    pa = myGlobalData.vPozicProtivnik15(s1, 0)
                                                                                                    va = myGlobalData.vPozicProtivnik15(s1, 1)

                                                                                                    Dim vZn_pa As Integer
                                                                                                    vZn_pa = myGlobalData.vPozicProtivnik15(s1, 2)

                                                                                                    ' Example: a 24 row with kat = 14, vpa = 5, danger
                                                                                                    ' pair (5, 9) and columns 2 and 3 = (3, 4). A 15 row
                                                                                                    ' keyed 14 with pair (9, 5) is dropped. One with
                                                                                                    ' pair (5, 8) and column 3 = 4 goes on, and vpa = 5
                                                                                                    ' later gives ckoz_pv4 = 8.
                                                                                                    Dim vDanger_v_pa, vDanger_v_va As Integer
                                                                                                    vDanger_v_pa = myGlobalData.vPozicProtivnik15(s1, 6)
                                                                                                    vDanger_v_va = myGlobalData.vPozicProtivnik15(s1, 7)

                                                                                                    Dim v_pa As Integer
                                                                                                    v_pa = myGlobalData.vPozicProtivnik15(s1, 3)

                                                                                                    ' This follows the senior-suit rule. A 15 row whose
                                                                                                    ' danger pair equals the 24 row's pair in either
                                                                                                    ' order is dropped; otherwise its column 3 must
                                                                                                    ' equal i_vpa or j_vpa.
                                                                                                    If vDanger_v_pa = dang_vpa And vDanger_v_va = vd_vpa Or vDanger_v_pa = vd_vpa And vDanger_v_va = dang_vpa Then
                                                                                                    ElseIf v_pa = i_vpa Or v_pa = j_vpa Then

                                                                                                        'найдена 15-ая позиция у которой
                                                                                                        Dim i_vvvv As Integer
                                                                                                        ' This third pass reads the opponent's 20 table once
                                                                                                        ' more. Its count bounds all three passes over that
                                                                                                        ' table within this block.
                                                                                                        For i_vvvv = 0 To myGlobalData.vNumPozicProtivnik20 - 1
                                                                                                            Dim vktva As Integer
                                                                                                            vktva = myGlobalData.vPozicProtivnik20(i_vvvv, 0)
                                                                                                            Select Case vktva
                                                                                                                ' Example: a 15 row with va = 11 and vZn_pa = 12
                                                                                                                ' accepts rows keyed 11 or 12. A row keyed 11 gives
                                                                                                                ' wvv = 12 below.
                                                                                                                Case va, vZn_pa
                                                                                                                    Dim vvok, vvov As Integer
                                                                                                                    vvok = myGlobalData.vPozicProtivnik20(i_vvvv, 0)
                                                                                                                    vvov = myGlobalData.vPozicProtivnik20(i_vvvv, 1)

                                                                                                                    Dim vvo_zn_k, vvo_zn_v, vvo_danger_k As Integer
                                                                                                                    vvo_zn_k = myGlobalData.vPozicProtivnik20(i_vvvv, 3)
                                                                                                                    vvo_zn_v = myGlobalData.vPozicProtivnik20(i_vvvv, 4)
                                                                                                                    vvo_danger_k = myGlobalData.vPozicProtivnik20(i_vvvv, 5)

                                                                                                                    ' These are the same two tests the second pass
                                                                                                                    ' applied. fPosRoundPos takes the key and column 1,
                                                                                                                    ' and the advantage call reads column 1 rather than
                                                                                                                    ' the key.
                                                                                                                    If myGlobalData.f2.fPosRoundPos(vvok, vvov) And Not myGlobalData.f2.fAdvantage_prize_4Z(vvov) Then
                                                                                                                        'найдена 20-я позиция
                                                                                                                        Dim iiiiii As Integer = 0
                                                                                                                        Dim wvv As Integer
                                                                                                                        If iiiiii = 0 Then
                                                                                                                            If vktva = va Then
                                                                                                                                wvv = vZn_pa
                                                                                                                                iiiiii = 1
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                        If iiiiii = 0 Then
                                                                                                                            If vktva = vZn_pa Then
                                                                                                                                wvv = va
                                                                                                                                iiiiii = 1
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                        If iiiiii = 1 Then
                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(wvv) Then
                                                                                                                                Dim sa4 As Integer
                                                                                                                                Dim ckoz_dv4 As Integer

                                                                                                                                sa4 = 0
                                                                                                                                If sa4 = 0 Then
                                                                                                                                    ' Continuing the trace with pair (5, 9), only a
                                                                                                                                    ' final row keyed 5 or 9 passes here. vvok must also
                                                                                                                                    ' equal va or vZn_pa from the 15 row. With va = 11
                                                                                                                                    ' and vZn_pa = 12 no final row can satisfy both, so
                                                                                                                                    ' that 15 row yields nothing.
                                                                                                                                    If dang_vpa = vvok Then
                                                                                                                                        ckoz_dv4 = vd_vpa
                                                                                                                                        sa4 = 1
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                                If sa4 = 0 Then
                                                                                                                                    If vd_vpa = vvok Then
                                                                                                                                        ckoz_dv4 = dang_vpa
                                                                                                                                        sa4 = 1
                                                                                                                                    End If
                                                                                                                                End If

                                                                                                                                If sa4 = 1 Then
                                                                                                                                    If 1 = 1 Then
                                                                                                                                        Dim sb4 As Integer
                                                                                                                                        Dim ckoz_pv4 As Integer

                                                                                                                                        sb4 = 0
                                                                                                                                        If sb4 = 0 Then
                                                                                                                                            ' With the 15 row pair (5, 8) and vpa = 5, this
                                                                                                                                            ' first test sets ckoz_pv4 = 8. fAdvantage_prize_4Z
                                                                                                                                            ' must then return False for 8 below.
                                                                                                                                            If vDanger_v_pa = vpa Then
                                                                                                                                                ckoz_pv4 = vDanger_v_va
                                                                                                                                                sb4 = 1
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                        If sb4 = 0 Then
                                                                                                                                            If vDanger_v_va = vpa Then
                                                                                                                                                ckoz_pv4 = vDanger_v_pa
                                                                                                                                                sb4 = 1
                                                                                                                                            End If
                                                                                                                                        End If

                                                                                                                                        If sb4 = 1 Then
                                                                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(ckoz_pv4) Then
                                                                                                                                                ' Unlike the senior-suit branch, this lead must also
                                                                                                                                                ' pass fCourseIsResolved_2 with 2. So vvok has to be
                                                                                                                                                ' allowed for n = 1 and for n = 2 at once. The Igrok
                                                                                                                                                ' grouping is the same as in the senior-suit branch.
                                                                                                                                                If myGlobalData.f2.fCourseIsResolved_2(vvok, n) And myGlobalData.f2.fCourseIsResolved_2(vvok, 2) And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(vvok) Or myGlobalData.Igrok = "0") Then
                                                                                                                                                    ' The key comes from the opponent's 20 table but is
                                                                                                                                                    ' stored in vPozicIgrok, the same field the
                                                                                                                                                    ' senior-suit branch fills.
                                                                                                                                                    myGlobalData.vPozicIgrok = vvok
                                                                                                                                                    ' vFlag3 and vPozicIgrok get the same kind of values
                                                                                                                                                    ' as after a senior-suit success. From these two
                                                                                                                                                    ' fields alone the caller cannot tell which block
                                                                                                                                                    ' produced the move.
                                                                                                                                                    vFlag3 = 1
                                                                                                                                                    Exit Sub
                                                                                                                                                End If
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                            End Select
                                                                                                        Next i_vvvv
                                                                                                    End If
                                                                                                End If
                                                                                            Next s1
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                        End Select
                                                                    Next i_at
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next i_z
                                        End If
                                    End If
                                End If
                        End Select

                    Next i2
                End If
            Next i1
        End If

    End Sub

#End Region

#Region "Защита 14Z 14 + 14Z 12+12 13 по Max3"

    ''' <summary>
    ''' For each opponent 20 row that passes fPosRoundPos and whose key also appears in the 30
    ''' table, this looks for a 15 row keyed by the 20 row's column 1. It then looks for a 24 row
    ''' keyed by that 15 row's column 1 or column 2. On success it records the 20 row's key. Unlike
    ''' fCombo172, the suit is fixed at 2 and there is no Igrok or fCheck_DangerousCagesAtDagger
    ''' test.
    ''' </summary>
    Private Sub fProtection_14Z_14_Plus_14Z_12_Plus_12_13_N3()
        'по старшей масти 13 завершение розыгрыша, вскрытие информации,
        'бросать под Е+1
        'Если есть малая ЗЧ- ввести прикуп при аксе в 20-ой, если ЗЧ увеличивается,то взять прикуп


        Dim i4 As Integer


        ' With vNumPozicProtivnik20 = 0 the sub returns without writing anything. Otherwise
        ' opponent 20 rows are tried in table order, and the first one that completes the chain is
        ' recorded.
        For i4 = 0 To myGlobalData.vNumPozicProtivnik20 - 1
            Dim k4, v4 As Integer
            ' k4 (column 0) is both the key looked up in the 30 table and the value recorded on
            ' success. v4 (column 1) keys the 15 search.
            k4 = myGlobalData.vPozicProtivnik20(i4, 0)
            v4 = myGlobalData.vPozicProtivnik20(i4, 1)

            Dim vZn_k4, vZn_v4 As Integer
            vZn_k4 = myGlobalData.vPozicProtivnik20(i4, 3)
            vZn_v4 = myGlobalData.vPozicProtivnik20(i4, 4)
            Dim vDanger_k4 As Integer
            vDanger_k4 = myGlobalData.vPozicProtivnik20(i4, 5)

            ' Only fPosRoundPos gates the 20 row here. The advantage tests fall on the 15 and 24
            ' rows found from it.
            If myGlobalData.f2.fPosRoundPos(k4, v4) Then

                'если нет контролирующих ходов по старшей масти
                Dim i_st As Integer
                ' kal is declared outside the i_st loop but is overwritten at the top of every
                ' pass. No decision carries over from one 30 row to the next.
                Dim kal As Integer
                ' Every 30 row whose key equals k4 repeats the whole inner search. Duplicate keys
                ' only repeat work, because the first success exits.
                For i_st = 0 To myGlobalData.vNumPozicProtivnik30 - 1
                    ' Example: with k4 = 17, only 30 rows whose column 0 is 17 lead on. If the 30
                    ' table holds no 17, this 20 row is passed over without any 15 or 24 row being
                    ' read. No other column of the 30 row is used.
                    kal = myGlobalData.vPozicProtivnik30(i_st, 0)
                    Select Case kal
                        Case k4
                            'позиция 37 контролирует хозяйские масти
                            'снять другие короткие масти

                            Dim i15 As Integer
                            ' For each matching 30 row the opponent's 15 table is scanned from row
                            ' 0, and only rows keyed v4 go further.
                            For i15 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                Dim k15 As Integer

                                k15 = myGlobalData.vPozicProtivnik15(i15, 0)

                                Select Case k15
                                    Case v4
                                        ' From the 15 row, columns 1 and 2 (v5 and vZn_k5) are the
                                        ' keys the 24 search accepts. Column 3 (vZn_v5) is the
                                        ' value a 24 row must avoid in columns 2 and 3. Columns 6
                                        ' and 7 form the danger pair tested first.
                                        Dim k5, v5 As Integer
                                        k5 = myGlobalData.vPozicProtivnik15(i15, 0)
                                        v5 = myGlobalData.vPozicProtivnik15(i15, 1)

                                        Dim vZn_k5 As Integer
                                        vZn_k5 = myGlobalData.vPozicProtivnik15(i15, 2)

                                        Dim vDanger_v_k5, vDanger_v_v5 As Integer
                                        vDanger_v_k5 = myGlobalData.vPozicProtivnik15(i15, 6)
                                        vDanger_v_v5 = myGlobalData.vPozicProtivnik15(i15, 7)

                                        Dim vZn_v5 As Integer
                                        vZn_v5 = myGlobalData.vPozicProtivnik15(i15, 3)

                                        ' Both danger columns 6 and 7 of the 15 row must pass
                                        ' before any 24 row is considered.
                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(vDanger_v_k5) And Not myGlobalData.f2.fAdvantage_prize_4Z(vDanger_v_v5) Then

                                            ' ka2, va2, za3 and xx3 are declared once, outside the
                                            ' i24 loop. Each is assigned from the current 24 row
                                            ' before it is read, so no value from an earlier row
                                            ' is used.
                                            Dim i24 As Integer
                                            Dim ka2, va2, za3, xx3 As Integer
                                            For i24 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                ' Example: a 15 row with v5 = 3 and vZn_k5 = 8
                                                ' accepts 24 rows keyed 3 or 8. All other 24 rows
                                                ' are skipped without a call into f2.
                                                ka2 = myGlobalData.vPozicProtivnik24(i24, 0)
                                                Select Case ka2
                                                    Case v5, vZn_k5
                                                        va2 = myGlobalData.vPozicProtivnik24(i24, 1)

                                                        Dim vDanger_k6, vDanger_v6 As Integer
                                                        ' These columns 4 and 5 are not compared with the 15
                                                        ' row's pair here. Each must give False from
                                                        ' fAdvantage_prize_4Z on its own.
                                                        vDanger_k6 = myGlobalData.vPozicProtivnik24(i24, 4)
                                                        vDanger_v6 = myGlobalData.vPozicProtivnik24(i24, 5)

                                                        za3 = myGlobalData.vPozicProtivnik24(i24, 2)
                                                        xx3 = myGlobalData.vPozicProtivnik24(i24, 3)

                                                        ' In the filter that follows, VB And does not
                                                        ' short-circuit. The three fAdvantage_prize_4Z calls
                                                        ' on va2 and on columns 4 and 5 run even for a row
                                                        ' already excluded by za3 or xx3.
                                                        Dim ka3 As Integer
                                                        ka3 = myGlobalData.vPozicProtivnik24(i24, 0)

                                                        ' This rejects 24 rows whose column 2 or column 3
                                                        ' equals the 15 row's column 3. fCombo172 does the
                                                        ' reverse and requires such a match. Example: with
                                                        ' vZn_v5 = 6, a row with za3 = 6 is dropped. va2 and
                                                        ' both danger columns 4 and 5 must also pass
                                                        ' fAdvantage_prize_4Z.
                                                        If Not (za3 = vZn_v5) And Not (xx3 = vZn_v5) And Not myGlobalData.f2.fAdvantage_prize_4Z(va2) And Not myGlobalData.f2.fAdvantage_prize_4Z(vDanger_k6) And Not myGlobalData.f2.fAdvantage_prize_4Z(vDanger_v6) Then

                                                            Dim jjj As Integer = 0
                                                            Dim kk5 As Integer

                                                            ' The Case above ensures ka2 is v5 or vZn_k5, and
                                                            ' kk5 becomes the other one. kk5 must pass the same
                                                            ' fAdvantage_prize_4Z test.
                                                            If jjj = 0 Then
                                                                ' Example: v5 = 3, vZn_k5 = 8 and ka2 = 8 skip the
                                                                ' first test and get kk5 = 3 at the second. If v5
                                                                ' equals vZn_k5, the first test wins and kk5 equals
                                                                ' ka2.
                                                                If ka2 = v5 Then
                                                                    kk5 = vZn_k5
                                                                    jjj = 1
                                                                End If
                                                            End If
                                                            If jjj = 0 Then
                                                                If ka2 = vZn_k5 Then
                                                                    kk5 = v5
                                                                    jjj = 1
                                                                End If
                                                            End If

                                                            If jjj = 1 Then
                                                                ' A failure at kk5 or at fCourseIsResolved_2 drops
                                                                ' only this 24 row. The i24 loop goes on with the
                                                                ' same 15 row, and after it the i15 and i_st loops
                                                                ' go on as well.
                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(kk5) Then
                                                                    ' The suit argument is fixed at 2, the senior suit,
                                                                    ' whatever the caller is playing.
                                                                    If myGlobalData.f2.fCourseIsResolved_2(k4, 2) Then

                                                                        ' This records k4, the 20 row's key. The 30, 15 and
                                                                        ' 24 rows only act as filters on it.
                                                                        myGlobalData.vPozicIgrok = k4
                                                                        ' This is the only place in the sub that writes
                                                                        ' anything. Every other path ends with the loops
                                                                        ' running out, and the fields then keep the values
                                                                        ' the caller left in them.
                                                                        vFlag3 = 1
                                                                        Exit Sub

                                                                    End If
                                                                End If
                                                            End If

                                                        End If
                                                End Select

                                            Next i24
                                        End If
                                End Select
                            Next i15
                    End Select
                Next i_st
            End If
        Next i4


    End Sub

#End Region

End Class
