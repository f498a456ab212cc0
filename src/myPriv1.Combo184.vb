Partial Public Class myPriv1

    ''' <summary>
    ''' Looks for a key in column 0 of a 24-table row that heads a chain of linked rows across the
    ''' 24 and 15 tables. n = 2 searches the Igrok tables and n = 1 the Protivnik tables; any other
    ''' n returns with nothing done. The first chain that passes every check wins: its key goes to
    ''' myGlobalData.vPozicIgrok, vFlag3 becomes 1 and the method returns. If no chain passes,
    ''' neither value is touched.
    ''' </summary>
    Private Sub fCombo184(ByVal n As Integer)
        ' None of these variables is reset when a loop starts over, so each keeps the value from
        ' the last pass that set it. That is harmless here: i, j, u, k and m are each read only
        ' after their own flag step has set them in the same pass. The flags a to e are cleared
        ' before each use, and every other value is reread from its row as soon as that row is
        ' accepted.
        Dim i, j, k, m, u As Integer
        ' Each name holds one column of one table row. Both branches give the same name the same
        ' role, so a value such as t always comes from column 4 of the start row. All values are
        ' plain Integers, so every test below is an exact integer equality and no value is
        ' converted or rounded.
        Dim a, b, c, d, e, f, g, h, l, o, p, q, r, s, t, v, w, x, y, z, aa, ab, ac, ad, ae, af, ag, ah, ai, aj, ak, al, am, an, ao, ap, aq, ar, [as], at, au, av, aw, ax, ay, az, ba, bb, bc, bd, be, bf, bg, bh, bi, bj, bk, bl, bm, bn, bo, bp, bq, br, bs, bt, bu, bv, bw, bx, by, bz, ca, cb, cc, cd, ce, cf, cg, ch, ci, cj As Integer
        ' The Igrok tables are searched only while Igrok is "0". With any other value this branch
        ' does nothing.
        If n = 2 Then
            ' n is 2 in this block, so the n = 1 block further down cannot run in the same call.
            ' An Igrok other than "0" therefore ends the call with nothing written and no table
            ' rows read.
            If myGlobalData.Igrok = "0" Then
                ' A count of zero makes this loop run no times, so an empty table just ends the
                ' method with no pick. Each row here starts a chain, and its key aw is the value
                ' that is finally picked.
                For y1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                    ' f keys the z1 and z2 steps and is what q must equal. t and ab are tested
                    ' against the partner and against o, and ai and ap must match the partner's
                    ' columns 2 and 3.
                    f = myGlobalData.vPozicIgrok24(y1, 1)
                    ' Columns 4 and 5 of a 24-table row are always treated as an unordered pair.
                    ' They are compared as a pair with the partner's columns 4 and 5, and one at a
                    ' time against the 15-table key o when k is worked out.
                    t = myGlobalData.vPozicIgrok24(y1, 4)
                    ab = myGlobalData.vPozicIgrok24(y1, 5)
                    ' Columns 2 and 3 are only compared with the same two columns of the partner
                    ' row. The test accepts them in either order.
                    ai = myGlobalData.vPozicIgrok24(y1, 2)
                    ap = myGlobalData.vPozicIgrok24(y1, 3)
                    ' aw keeps this value for the whole y1 pass. It is the key y2 searches for,
                    ' and it is the value passed to fCourseIsResolved_2 and
                    ' fCheck_DangerousCagesAtDagger at the final gate.
                    aw = myGlobalData.vPozicIgrok24(y1, 0)
                    If True Then
                        ' Pairs the start row with every row that has the same key, including
                        ' itself. The self pair is always dropped by the check below, because its
                        ' columns 4 and 5 match exactly.
                        For y2 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                            ' g is a scratch value. It holds the column 0 key of whatever row the
                            ' current loop is scanning, and each inner loop overwrites it. A test
                            ' on g is therefore only valid against the row most recently read into
                            ' it, as at the a and b steps, where no inner loop has run since g was
                            ' set.
                            g = myGlobalData.vPozicIgrok24(y2, 0)
                            ' Only rows with exactly the same column 0 key become partners.
                            ' Because y1 and y2 both scan the whole 24 table, the number of row
                            ' reads grows with the square of vNumPozicIgrok24 before any deeper
                            ' loop starts.
                            If g = aw Then
                                ' l keys the y0 step. v and ac are tested against the start row
                                ' and against q.
                                l = myGlobalData.vPozicIgrok24(y2, 1)
                                ' l is the only partner value that leads to the next step. The y0
                                ' loop accepts only 15-table rows whose key equals it, and through
                                ' o it also fixes what the start row's columns 4/5 must contain.
                                v = myGlobalData.vPozicIgrok24(y2, 4)
                                ac = myGlobalData.vPozicIgrok24(y2, 5)
                                aj = myGlobalData.vPozicIgrok24(y2, 2)
                                aq = myGlobalData.vPozicIgrok24(y2, 3)
                                ' ax is the partner's column 0. It always equals aw, because the
                                ' row got this far only through g = aw.
                                ax = myGlobalData.vPozicIgrok24(y2, 0)
                                ' Columns 4 and 5 are compared as an unordered pair, so (3,8) and
                                ' (8,3) count as the same. A partner whose pair matches the start
                                ' row's is skipped; only rows that differ here go on. And binds
                                ' tighter than Or, so this reads (v = t And ac = ab) Or (v = ab
                                ' And ac = t).
                                If v = t And ac = ab _
                                Or v = ab And ac = t Then
                                Else
                                    ' The partner must share columns 2 and 3 with the start row,
                                    ' in either order: (5,9) fits (9,5).
                                    If aj = ai And aq = ap _
                                    Or aj = ap And aq = ai Then
                                        ' Every 15-table row keyed by l is tried, not only the
                                        ' first, so rows with a repeated key each get their own
                                        ' pass.
                                        For y0 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                            ' Columns 0 to 3, 6 and 7 of each 15-table row are
                                            ' read, so that table must have at least eight columns
                                            ' for these reads to stay in range.
                                            g = myGlobalData.vPozicIgrok15(y0, 0)
                                            ' A partner whose l matches no 15-table row goes no
                                            ' further. The x1, z1, z2 and y0a searches are never
                                            ' tried for it, and y2 moves on to the next partner.
                                            If g = l Then
                                                o = myGlobalData.vPozicIgrok15(y0, 0)
                                                ' w and ad, columns 1 and 2 of this row, are the two
                                                ' ways forward from it. The x1 loop accepts a
                                                ' 24-table row keyed by either one, and h later
                                                ' records whichever of the two was not used.
                                                w = myGlobalData.vPozicIgrok15(y0, 1)
                                                ad = myGlobalData.vPozicIgrok15(y0, 2)
                                                ' Columns 6 and 7 of every 15-table row in the chain
                                                ' (the y0, z1, z2 and y0a rows) go through the same
                                                ' screening pair before that row's links are
                                                ' followed. A row that fails drops only itself; the
                                                ' loop that found it continues.
                                                ak = myGlobalData.vPozicIgrok15(y0, 6)
                                                ar = myGlobalData.vPozicIgrok15(y0, 7)
                                                ay = myGlobalData.vPozicIgrok15(y0, 3)
                                                ' And does not short-circuit in VB, so
                                                ' fAdvantage_loss runs for both values even when the
                                                ' first already fails. The same holds for every And
                                                ' test in this method.
                                                If Not myGlobalData.f2.fAdvantage_loss(ak) And Not myGlobalData.f2.fAdvantage_loss(ar) Then
                                                    ' Follows the y0 row on to any 24-table row keyed by
                                                    ' either its column 1 (w) or its column 2 (ad).
                                                    For x1 = 0 To myGlobalData.vNumPozicIgrok24 - 1
                                                        ' The x1 scan covers the whole 24 table. Nothing
                                                        ' excludes the start row or the partner, so either
                                                        ' one can be reached here if its key equals w or ad.
                                                        g = myGlobalData.vPozicIgrok24(x1, 0)
                                                        ' If w and ad are equal, a row with that key matches
                                                        ' both tests. It is still taken only once per x1
                                                        ' pass, because the two tests share one If.
                                                        If g = w _
                                                        Or g = ad Then
                                                            ' p is column 1 of the row just reached, and x and
                                                            ' ae are its columns 4 and 5. These are the same
                                                            ' columns that give f, t and ab for the start row
                                                            ' and l, v and ac for the partner.
                                                            p = myGlobalData.vPozicIgrok24(x1, 1)
                                                            x = myGlobalData.vPozicIgrok24(x1, 4)
                                                            ae = myGlobalData.vPozicIgrok24(x1, 5)
                                                            al = myGlobalData.vPozicIgrok24(x1, 2)
                                                            [as] = myGlobalData.vPozicIgrok24(x1, 3)
                                                            ' az is this row's key, so it equals w or ad,
                                                            ' whichever of them let the row through.
                                                            az = myGlobalData.vPozicIgrok24(x1, 0)
                                                            ' All three of p, x and ae must pass, not just the
                                                            ' key the row was found by.
                                                            If Not myGlobalData.f2.fAdvantage_loss(p) And Not myGlobalData.f2.fAdvantage_loss(x) And Not myGlobalData.f2.fAdvantage_loss(ae) Then
                                                                ' a, b, c, d and e are set to 0 before each test
                                                                ' because they are reused across loop passes. A 1
                                                                ' left over from an earlier pass would let an old h,
                                                                ' i, j, u, k or m through.
                                                                a = 0
                                                                ' The flag pattern clears the flag, tries the first
                                                                ' case, checks the flag, then tries the second. This
                                                                ' makes the cases exclusive, so the first match
                                                                ' decides. The b, c, d and e steps below use the
                                                                ' same pattern with two or four cases.
                                                                If a = 0 Then
                                                                    ' Whichever of w and ad the row matched, h becomes
                                                                    ' the other one. If w equals ad, the w test wins and
                                                                    ' h is still ad.
                                                                    If g = w Then
                                                                        h = ad
                                                                        a = 1
                                                                    End If
                                                                End If
                                                                ' This second case is reached only when g did not
                                                                ' equal w, so here g must equal ad.
                                                                If a = 0 Then
                                                                    If g = ad Then
                                                                        ' Example: with w = 5 and ad = 9, a row keyed 9
                                                                        ' fails the g = w case and arrives here, giving h =
                                                                        ' 5, the y0 link that was not followed.
                                                                        h = w
                                                                        a = 1
                                                                    End If
                                                                End If
                                                                ' a is always 1 by this point. g still holds the key
                                                                ' that passed the w-or-ad filter, so one of the two
                                                                ' cases above has matched.
                                                                If a = 1 Then
                                                                    If True Then
                                                                        ' z1 and z2 both walk the 15-table rows keyed by the
                                                                        ' start row's column 1 (f). Nothing keeps them
                                                                        ' apart, so a single such row can fill both roles.
                                                                        For z1 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                            ' The z1 search starts again at row 0 for every x1
                                                                            ' row that passes its screening. The z1, z2 and y0a
                                                                            ' loops are therefore run in full once for each such
                                                                            ' x1 row.
                                                                            g = myGlobalData.vPozicIgrok15(z1, 0)
                                                                            ' f, the start row's column 1, selects the z1 rows.
                                                                            ' It ties this half of the chain to the start row in
                                                                            ' the same way that l ties the y0 row to the
                                                                            ' partner.
                                                                            If g = f Then
                                                                                ' q is read from column 0 after the key test, so it
                                                                                ' always equals f. At the e step the partner's
                                                                                ' columns 4/5 are matched against it.
                                                                                q = myGlobalData.vPozicIgrok15(z1, 0)
                                                                                ' y and af, columns 1 and 2 of the z1 row, are the
                                                                                ' keys the y0a loop looks for, just as w and ad lead
                                                                                ' out of the y0 row.
                                                                                y = myGlobalData.vPozicIgrok15(z1, 1)
                                                                                af = myGlobalData.vPozicIgrok15(z1, 2)
                                                                                am = myGlobalData.vPozicIgrok15(z1, 6)
                                                                                at = myGlobalData.vPozicIgrok15(z1, 7)
                                                                                ba = myGlobalData.vPozicIgrok15(z1, 3)
                                                                                ' If either of this z1 row's columns 6/7 fails, the
                                                                                ' z2 and y0a loops are skipped for it and z1 moves
                                                                                ' on to the next 15-table row.
                                                                                If Not myGlobalData.f2.fAdvantage_loss(am) And Not myGlobalData.f2.fAdvantage_loss(at) Then
                                                                                    ' z2 restarts at 0 for each z1 row that passes. With
                                                                                    ' three 15-table rows keyed by f, up to nine (z1,
                                                                                    ' z2) pairs are tried, including each row paired
                                                                                    ' with itself.
                                                                                    For z2 = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                        g = myGlobalData.vPozicIgrok15(z2, 0)
                                                                                        If g = f Then
                                                                                            r = myGlobalData.vPozicIgrok15(z2, 0)
                                                                                            ' z and ag, columns 1 and 2 of the z2 row, are what
                                                                                            ' the y0a row must meet. Whichever of them the y0a
                                                                                            ' row does not share becomes j.
                                                                                            z = myGlobalData.vPozicIgrok15(z2, 1)
                                                                                            ag = myGlobalData.vPozicIgrok15(z2, 2)
                                                                                            an = myGlobalData.vPozicIgrok15(z2, 6)
                                                                                            au = myGlobalData.vPozicIgrok15(z2, 7)
                                                                                            bb = myGlobalData.vPozicIgrok15(z2, 3)
                                                                                            If Not myGlobalData.f2.fAdvantage_loss(an) And Not myGlobalData.f2.fAdvantage_loss(au) Then
                                                                                                ' Takes rows keyed by either column 1 (y) or column
                                                                                                ' 2 (af) of the z1 row. i becomes the other of y and
                                                                                                ' af, and it must pass fAdvantage_loss as well.
                                                                                                For y0a = 0 To myGlobalData.vNumPozicIgrok15 - 1
                                                                                                    ' The y0a row is found through a link of the z1 row
                                                                                                    ' but is tied to the z2 row through its own columns
                                                                                                    ' 1 and 2. It is the bridge between the two rows
                                                                                                    ' keyed by f.
                                                                                                    g = myGlobalData.vPozicIgrok15(y0a, 0)
                                                                                                    If g = y _
                                                                                                    Or g = af Then
                                                                                                        ' s is this row's key, so it equals y or af,
                                                                                                        ' whichever test let the row in.
                                                                                                        s = myGlobalData.vPozicIgrok15(y0a, 0)
                                                                                                        ' aa and ah, columns 1 and 2 of the y0a row, are
                                                                                                        ' matched against z and ag at the c step. The one
                                                                                                        ' that does not match becomes u.
                                                                                                        aa = myGlobalData.vPozicIgrok15(y0a, 1)
                                                                                                        ah = myGlobalData.vPozicIgrok15(y0a, 2)
                                                                                                        ao = myGlobalData.vPozicIgrok15(y0a, 6)
                                                                                                        av = myGlobalData.vPozicIgrok15(y0a, 7)
                                                                                                        bc = myGlobalData.vPozicIgrok15(y0a, 3)
                                                                                                        ' The row's own columns 6/7 are screened first. Then
                                                                                                        ' comes i, the z1 link not used to reach the row,
                                                                                                        ' and only after that the match with the z2 row.
                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(ao) And Not myGlobalData.f2.fAdvantage_loss(av) Then
                                                                                                            b = 0
                                                                                                            If b = 0 Then
                                                                                                                ' If y and af are equal, g matches both. This first
                                                                                                                ' case takes the row, and i becomes af, which is the
                                                                                                                ' same value as y.
                                                                                                                If g = y Then
                                                                                                                    i = af
                                                                                                                    b = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If b = 0 Then
                                                                                                                ' Example: with y = 3 and af = 8, a y0a row keyed 8
                                                                                                                ' fails the g = y case and lands here, so i = 3.
                                                                                                                If g = af Then
                                                                                                                    i = y
                                                                                                                    b = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            ' Like a at the x1 step, b is always 1 here, because
                                                                                                            ' g still holds the key that passed the y-or-af
                                                                                                            ' filter.
                                                                                                            If b = 1 Then
                                                                                                                ' A failure for i drops only this y0a row. The y0a
                                                                                                                ' loop carries on with the next row, and z1 and z2
                                                                                                                ' keep their current rows.
                                                                                                                If Not myGlobalData.f2.fAdvantage_loss(i) Then
                                                                                                                    ' Links the y0a row to the z2 row: one of aa/ah must
                                                                                                                    ' equal one of z/ag. j becomes what is left of z/ag
                                                                                                                    ' and u what is left of aa/ah. The four tests run in
                                                                                                                    ' a fixed order and the first hit wins. For example,
                                                                                                                    ' aa = 4, ah = 6, z = 6, ag = 2 matches at ah = z,
                                                                                                                    ' giving j = 2 and u = 4. With no shared value c
                                                                                                                    ' stays 0 and this row is dropped.
                                                                                                                    c = 0
                                                                                                                    ' When the rows share more than one value, the test
                                                                                                                    ' order decides. With aa = 4, ah = 6, z = 4 and ag =
                                                                                                                    ' 6, the first case hits and gives j = 6 and u = 6,
                                                                                                                    ' and the other three cases are never tried.
                                                                                                                    If c = 0 Then
                                                                                                                        If aa = z Then
                                                                                                                            j = ag
                                                                                                                            u = ah
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If c = 0 Then
                                                                                                                        ' Example: aa = 2, ah = 7, z = 5 and ag = 2 fail the
                                                                                                                        ' aa = z case and hit here, giving j = 5 and u = 7.
                                                                                                                        If aa = ag Then
                                                                                                                            j = z
                                                                                                                            u = ah
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If c = 0 Then
                                                                                                                        ' This case and the next are reached only when aa
                                                                                                                        ' matched neither z nor ag. Here ah is the shared
                                                                                                                        ' value, so u becomes aa.
                                                                                                                        If ah = z Then
                                                                                                                            j = ag
                                                                                                                            u = aa
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If c = 0 Then
                                                                                                                        If ah = ag Then
                                                                                                                            j = z
                                                                                                                            u = aa
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' c = 1 means the y0a row and the z2 row share a
                                                                                                                    ' value. j is the z2 row's leftover column and u is
                                                                                                                    ' the y0a row's leftover column.
                                                                                                                    If c = 1 Then
                                                                                                                        ' j and u must both pass. A chain can still fail
                                                                                                                        ' here after every row-level check has passed.
                                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(j) And Not myGlobalData.f2.fAdvantage_loss(u) Then
                                                                                                                            ' o is the key of the y0 row, so it equals l, the
                                                                                                                            ' partner's column 1. One of the start row's columns
                                                                                                                            ' 4/5 (t, ab) has to equal it, and k is the other.
                                                                                                                            ' For example, t = 7, ab = 12, o = 12 gives k = 7.
                                                                                                                            ' If both equal o, the t test wins and k = ab.
                                                                                                                            d = 0
                                                                                                                            ' t, ab and o do not change inside the z1, z2 and
                                                                                                                            ' y0a loops. If neither t nor ab equals o, this step
                                                                                                                            ' fails again for every combination those loops try
                                                                                                                            ' under the same y0 row.
                                                                                                                            If d = 0 Then
                                                                                                                                If t = o Then
                                                                                                                                    k = ab
                                                                                                                                    d = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' Example: with t = 7, ab = 12 and o = 7, the first
                                                                                                                            ' case already sets k = 12, so this case is skipped.
                                                                                                                            If d = 0 Then
                                                                                                                                If ab = o Then
                                                                                                                                    k = t
                                                                                                                                    d = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            ' With d = 0 neither of the start row's columns 4/5
                                                                                                                            ' equals the y0 key. This combination is dropped,
                                                                                                                            ' and the y0a loop goes on to its next row.
                                                                                                                            If d = 1 Then
                                                                                                                                ' A failure for k drops only the current
                                                                                                                                ' combination, not the start row. Other partners, y0
                                                                                                                                ' rows and z rows can still produce a chain for the
                                                                                                                                ' same aw.
                                                                                                                                If Not myGlobalData.f2.fAdvantage_loss(k) Then
                                                                                                                                    ' q is the key of the z1 row, so it equals f, the
                                                                                                                                    ' start row's column 1. One of the partner's columns
                                                                                                                                    ' 4/5 (v, ac) must equal it, and m is the other. If
                                                                                                                                    ' both equal q, the v test wins and m = ac.
                                                                                                                                    e = 0
                                                                                                                                    ' This step and the d step make the chain symmetric.
                                                                                                                                    ' One of the start row's columns 4/5 must equal the
                                                                                                                                    ' partner's column 1 (through o), and one of the
                                                                                                                                    ' partner's columns 4/5 must equal the start row's
                                                                                                                                    ' column 1 (through q).
                                                                                                                                    If e = 0 Then
                                                                                                                                        If v = q Then
                                                                                                                                            m = ac
                                                                                                                                            e = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If e = 0 Then
                                                                                                                                        ' Example: v = 4, ac = 10 and q = 10 fail the v = q
                                                                                                                                        ' case and hit here, giving m = 4.
                                                                                                                                        If ac = q Then
                                                                                                                                            m = v
                                                                                                                                            e = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If e = 1 Then
                                                                                                                                        ' m is the last value screened before the final
                                                                                                                                        ' gate. Only when it passes is the key itself
                                                                                                                                        ' checked with fCourseIsResolved_2.
                                                                                                                                        If Not myGlobalData.f2.fAdvantage_loss(m) Then
                                                                                                                                            ' This is the last gate before the pick. Igrok is
                                                                                                                                            ' already "0" in this branch, so the bracketed part
                                                                                                                                            ' is always true here and only
                                                                                                                                            ' fCourseIsResolved_2(aw, n) decides.
                                                                                                                                            ' fCheck_DangerousCagesAtDagger is still called,
                                                                                                                                            ' since And and Or evaluate both sides.
                                                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(aw, n) _
                                                                                                                                            And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(aw) _
                                                                                                                                            Or myGlobalData.Igrok = "0") Then
                                                                                                                                                ' The first passing chain ends the whole search and
                                                                                                                                                ' later rows are never looked at. When several keys
                                                                                                                                                ' qualify, table order decides which one is chosen.
                                                                                                                                                myGlobalData.vPozicIgrok = aw
                                                                                                                                                ' This method only ever sets vFlag3 to 1 and never
                                                                                                                                                ' clears it. A caller that reads vFlag3 after a
                                                                                                                                                ' search that found nothing sees whatever value the
                                                                                                                                                ' flag already held.
                                                                                                                                                vFlag3 = 1
                                                                                                                                                ' Exit Sub leaves all seven nested loops at once.
                                                                                                                                                ' The n = 1 block below could not have matched
                                                                                                                                                ' anyway, because n is 2.
                                                                                                                                                Exit Sub
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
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
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If
        ' Runs the same search over the Protivnik tables, and only while Protivnik is "0". The
        ' chain links are the same as in the n = 2 branch, but values are tested with
        ' fAdvantage_prize_4Z instead of fAdvantage_loss.
        If n = 1 Then
            ' Protivnik is compared as a string, and only "0" lets this search run. The final gate
            ' of this branch still tests Igrok, not Protivnik.
            If myGlobalData.Protivnik = "0" Then
                ' Every row in this branch comes from the Protivnik 24 and 15 tables, and each
                ' loop runs to that table's own count. A zero count therefore skips the whole
                ' search, as in the n = 2 branch.
                For y1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                    ' Each column goes to the same name as in the n = 2 branch. A change to which
                    ' column a step reads has to be made in both branches to keep them matching.
                    f = myGlobalData.vPozicProtivnik24(y1, 1)
                    t = myGlobalData.vPozicProtivnik24(y1, 4)
                    ab = myGlobalData.vPozicProtivnik24(y1, 5)
                    ai = myGlobalData.vPozicProtivnik24(y1, 2)
                    ap = myGlobalData.vPozicProtivnik24(y1, 3)
                    ' aw is again the only value that can be written out. Both fCourseIsResolved_2
                    ' calls and fCheck_DangerousCagesAtDagger are asked about it.
                    aw = myGlobalData.vPozicProtivnik24(y1, 0)
                    If True Then
                        ' The start row meets itself in this scan and is rejected by the columns
                        ' 4/5 test. A key held by only one row can therefore never form a chain.
                        For y2 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                            g = myGlobalData.vPozicProtivnik24(y2, 0)
                            If g = aw Then
                                l = myGlobalData.vPozicProtivnik24(y2, 1)
                                v = myGlobalData.vPozicProtivnik24(y2, 4)
                                ac = myGlobalData.vPozicProtivnik24(y2, 5)
                                aj = myGlobalData.vPozicProtivnik24(y2, 2)
                                aq = myGlobalData.vPozicProtivnik24(y2, 3)
                                ax = myGlobalData.vPozicProtivnik24(y2, 0)
                                ' Example: if the start row's columns 4/5 are (2,6), a partner
                                ' with (6,2) is skipped as the same pair, while one with (2,7)
                                ' goes on to the columns 2/3 test.
                                If v = t And ac = ab _
                                Or v = ab And ac = t Then
                                Else
                                    ' Example: if the start row's columns 2/3 are (1,4), a partner
                                    ' with (4,1) passes and one with (1,5) is dropped.
                                    If aj = ai And aq = ap _
                                    Or aj = ap And aq = ai Then
                                        ' l, the partner's column 1, selects the Protivnik 15
                                        ' rows. Each row with that key is tried in turn.
                                        For y0 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                            g = myGlobalData.vPozicProtivnik15(y0, 0)
                                            If g = l Then
                                                o = myGlobalData.vPozicProtivnik15(y0, 0)
                                                w = myGlobalData.vPozicProtivnik15(y0, 1)
                                                ad = myGlobalData.vPozicProtivnik15(y0, 2)
                                                ' ak and ar, columns 6 and 7, are screened with
                                                ' fAdvantage_prize_4Z. No fAdvantage_loss call is
                                                ' made anywhere in this branch.
                                                ak = myGlobalData.vPozicProtivnik15(y0, 6)
                                                ar = myGlobalData.vPozicProtivnik15(y0, 7)
                                                ay = myGlobalData.vPozicProtivnik15(y0, 3)
                                                ' Here fAdvantage_prize_4Z takes the place
                                                ' fAdvantage_loss has in the n = 2 branch: a value
                                                ' is rejected when it returns True. Both sides are
                                                ' evaluated here too.
                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(ak) And Not myGlobalData.f2.fAdvantage_prize_4Z(ar) Then
                                                    ' The x1 scan covers the whole Protivnik 24 table
                                                    ' and accepts rows keyed by either link of the y0
                                                    ' row.
                                                    For x1 = 0 To myGlobalData.vNumPozicProtivnik24 - 1
                                                        g = myGlobalData.vPozicProtivnik24(x1, 0)
                                                        If g = w _
                                                        Or g = ad Then
                                                            p = myGlobalData.vPozicProtivnik24(x1, 1)
                                                            x = myGlobalData.vPozicProtivnik24(x1, 4)
                                                            ae = myGlobalData.vPozicProtivnik24(x1, 5)
                                                            al = myGlobalData.vPozicProtivnik24(x1, 2)
                                                            [as] = myGlobalData.vPozicProtivnik24(x1, 3)
                                                            az = myGlobalData.vPozicProtivnik24(x1, 0)
                                                            ' p and the reached row's columns 4/5 are screened
                                                            ' together, and all three calls run before the
                                                            ' result is known.
                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(p) And Not myGlobalData.f2.fAdvantage_prize_4Z(x) And Not myGlobalData.f2.fAdvantage_prize_4Z(ae) Then
                                                                a = 0
                                                                If a = 0 Then
                                                                    ' h is set to ad when the row was reached through w
                                                                    ' and to w otherwise, exactly as in the n = 2
                                                                    ' branch.
                                                                    If g = w Then
                                                                        h = ad
                                                                        a = 1
                                                                    End If
                                                                End If
                                                                If a = 0 Then
                                                                    If g = ad Then
                                                                        h = w
                                                                        a = 1
                                                                    End If
                                                                End If
                                                                ' As in the n = 2 branch, a is always 1 here,
                                                                ' because g still holds a key that passed the
                                                                ' w-or-ad filter.
                                                                If a = 1 Then
                                                                    If True Then
                                                                        ' The z1 and z2 loops both scan the Protivnik 15
                                                                        ' table for rows keyed by f, the start row's column
                                                                        ' 1. A single row can fill both roles here too.
                                                                        For z1 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                            g = myGlobalData.vPozicProtivnik15(z1, 0)
                                                                            If g = f Then
                                                                                q = myGlobalData.vPozicProtivnik15(z1, 0)
                                                                                y = myGlobalData.vPozicProtivnik15(z1, 1)
                                                                                af = myGlobalData.vPozicProtivnik15(z1, 2)
                                                                                am = myGlobalData.vPozicProtivnik15(z1, 6)
                                                                                at = myGlobalData.vPozicProtivnik15(z1, 7)
                                                                                ba = myGlobalData.vPozicProtivnik15(z1, 3)
                                                                                ' A z1 row whose columns 6/7 fail is skipped
                                                                                ' together with every z2 and y0a combination below
                                                                                ' it.
                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(am) And Not myGlobalData.f2.fAdvantage_prize_4Z(at) Then
                                                                                    For z2 = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                        g = myGlobalData.vPozicProtivnik15(z2, 0)
                                                                                        If g = f Then
                                                                                            r = myGlobalData.vPozicProtivnik15(z2, 0)
                                                                                            ' z and ag are the z2 row's links that the y0a row
                                                                                            ' must meet at the c step.
                                                                                            z = myGlobalData.vPozicProtivnik15(z2, 1)
                                                                                            ag = myGlobalData.vPozicProtivnik15(z2, 2)
                                                                                            an = myGlobalData.vPozicProtivnik15(z2, 6)
                                                                                            au = myGlobalData.vPozicProtivnik15(z2, 7)
                                                                                            bb = myGlobalData.vPozicProtivnik15(z2, 3)
                                                                                            If Not myGlobalData.f2.fAdvantage_prize_4Z(an) And Not myGlobalData.f2.fAdvantage_prize_4Z(au) Then
                                                                                                ' y0a rows are reached through y or af of the z1
                                                                                                ' row, and i becomes the link that was not followed.
                                                                                                For y0a = 0 To myGlobalData.vNumPozicProtivnik15 - 1
                                                                                                    g = myGlobalData.vPozicProtivnik15(y0a, 0)
                                                                                                    If g = y _
                                                                                                    Or g = af Then
                                                                                                        s = myGlobalData.vPozicProtivnik15(y0a, 0)
                                                                                                        aa = myGlobalData.vPozicProtivnik15(y0a, 1)
                                                                                                        ah = myGlobalData.vPozicProtivnik15(y0a, 2)
                                                                                                        ao = myGlobalData.vPozicProtivnik15(y0a, 6)
                                                                                                        av = myGlobalData.vPozicProtivnik15(y0a, 7)
                                                                                                        bc = myGlobalData.vPozicProtivnik15(y0a, 3)
                                                                                                        ' Columns 6 and 7 of the y0a row are screened before
                                                                                                        ' b and i are worked out, so a row that fails here
                                                                                                        ' never has its link tested.
                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(ao) And Not myGlobalData.f2.fAdvantage_prize_4Z(av) Then
                                                                                                            b = 0
                                                                                                            If b = 0 Then
                                                                                                                ' Example: with y = 3 and af = 8, a y0a row keyed 3
                                                                                                                ' matches here, so i = 8.
                                                                                                                If g = y Then
                                                                                                                    i = af
                                                                                                                    b = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If b = 0 Then
                                                                                                                If g = af Then
                                                                                                                    i = y
                                                                                                                    b = 1
                                                                                                                End If
                                                                                                            End If
                                                                                                            If b = 1 Then
                                                                                                                ' i must pass fAdvantage_prize_4Z, just as it must
                                                                                                                ' pass fAdvantage_loss in the n = 2 branch.
                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(i) Then
                                                                                                                    ' The four-way match sets j and u in the same fixed
                                                                                                                    ' order as the n = 2 branch: aa = z, aa = ag, ah =
                                                                                                                    ' z, then ah = ag.
                                                                                                                    c = 0
                                                                                                                    If c = 0 Then
                                                                                                                        If aa = z Then
                                                                                                                            j = ag
                                                                                                                            u = ah
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If c = 0 Then
                                                                                                                        If aa = ag Then
                                                                                                                            j = z
                                                                                                                            u = ah
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If c = 0 Then
                                                                                                                        If ah = z Then
                                                                                                                            j = ag
                                                                                                                            u = aa
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Example: aa = 1, ah = 9, z = 4 and ag = 9 fail the
                                                                                                                    ' first three cases and hit here, giving j = 4 and u
                                                                                                                    ' = 1.
                                                                                                                    If c = 0 Then
                                                                                                                        If ah = ag Then
                                                                                                                            j = z
                                                                                                                            u = aa
                                                                                                                            c = 1
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    If c = 1 Then
                                                                                                                        ' j and u are tested together, and both calls run
                                                                                                                        ' even if the first returns True.
                                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(j) And Not myGlobalData.f2.fAdvantage_prize_4Z(u) Then
                                                                                                                            ' Example: t = 3, ab = 11 and o = 11 fail the t = o
                                                                                                                            ' case and hit the second, giving k = 3. If neither
                                                                                                                            ' t nor ab equals o, d stays 0 and the combination
                                                                                                                            ' is dropped.
                                                                                                                            d = 0
                                                                                                                            If d = 0 Then
                                                                                                                                If t = o Then
                                                                                                                                    k = ab
                                                                                                                                    d = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If d = 0 Then
                                                                                                                                If ab = o Then
                                                                                                                                    k = t
                                                                                                                                    d = 1
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                            If d = 1 Then
                                                                                                                                If Not myGlobalData.f2.fAdvantage_prize_4Z(k) Then
                                                                                                                                    ' m is the partner's column 4/5 value that was not
                                                                                                                                    ' matched to q. For example, v = 6, ac = 2 and q = 6
                                                                                                                                    ' give m = 2 through the first case.
                                                                                                                                    e = 0
                                                                                                                                    If e = 0 Then
                                                                                                                                        If v = q Then
                                                                                                                                            m = ac
                                                                                                                                            e = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If e = 0 Then
                                                                                                                                        If ac = q Then
                                                                                                                                            m = v
                                                                                                                                            e = 1
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                    If e = 1 Then
                                                                                                                                        ' If m fails fAdvantage_prize_4Z, this combination
                                                                                                                                        ' is dropped and the y0a loop goes on to its next
                                                                                                                                        ' row.
                                                                                                                                        If Not myGlobalData.f2.fAdvantage_prize_4Z(m) Then
                                                                                                                                            ' Unlike the n = 2 branch, the key must pass
                                                                                                                                            ' fCourseIsResolved_2 both for n (here 1) and for 2.
                                                                                                                                            ' Igrok is not fixed in this branch. With "+" the
                                                                                                                                            ' key must also get False from
                                                                                                                                            ' fCheck_DangerousCagesAtDagger, with "0" that check
                                                                                                                                            ' does not count, and with any other value no key is
                                                                                                                                            ' picked.
                                                                                                                                            If myGlobalData.f2.fCourseIsResolved_2(aw, n) _
                                                                                                                                            And myGlobalData.f2.fCourseIsResolved_2(aw, 2) _
                                                                                                                                            And (myGlobalData.Igrok = "+" And Not myGlobalData.f2.fCheck_DangerousCagesAtDagger(aw) _
                                                                                                                                            Or myGlobalData.Igrok = "0") Then
                                                                                                                                                ' The pick is written to vPozicIgrok even though it
                                                                                                                                                ' came from the Protivnik tables, so the caller
                                                                                                                                                ' reads the result from the same field for either n.
                                                                                                                                                myGlobalData.vPozicIgrok = aw
                                                                                                                                                ' Both branches set vFlag3 and vPozicIgrok in the
                                                                                                                                                ' same way. On return, these two values alone do not
                                                                                                                                                ' show which tables produced the key.
                                                                                                                                                vFlag3 = 1
                                                                                                                                                ' Exit Sub leaves every loop at once. If no chain
                                                                                                                                                ' passes, the loops simply run out and the method
                                                                                                                                                ' reaches End Sub with nothing written.
                                                                                                                                                Exit Sub
                                                                                                                                            End If
                                                                                                                                        End If
                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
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
                                                                End If
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If

    End Sub

End Class
