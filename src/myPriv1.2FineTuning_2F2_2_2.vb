' Searches tables of position rows kept in class state for chains of linked rows. f2F2_2_2 sends
' pairs found in such chains to fMass53, which appends each pair in both orders to the Igrok53 or
' Protivnik53 table chosen by n and reports each position to f2.fAddElMass54.
' f3_2_2_CrossingClosing and fProtection_4_FineTuning2_8_2 instead pick one position into
' vPozicIgrok and set vFlag3 to 1 on their first qualifying chain. In the 15 tables, column 0 is
' the key used for matching, columns 1, 2, 6 and 7 hold linked positions and column 3 holds a tag
' that chained rows must not share. f2FineTuning runs f2F2_2_2 before the other tuning passes.
Option Strict Off
Option Explicit On
Partial Public Class myPriv1

    ''' <summary>
    ''' Builds three-row chains in vPozicIgrok15 when Igrok is "0", and in vPozicProtivnik15 when
    ''' Protivnik is "0". It passes cross pairs between the first and third row to fMass53. The two
    ''' halves are independent and differ only in table, predicate (fAdvantage_loss or
    ''' fAdvantage_prize_4Z) and n (2 or 1). Example: row one has key 10 and positions 20,30; row
    ''' two has key 10 and positions 40,50; row three has key 40 and positions 30,60. Then 50 must
    ''' pass the predicate, after which (30,20), (60,20) and (60,30) are offered and (30,30) is
    ''' skipped as equal.
    ''' </summary>
    Private Sub f2F2_2_2()
        ' êóçíå÷èê
        Dim v1, v2, v3 As Integer
        Dim vPos1_IgrokMinus_, vPos2_IgrokMinus_, vPos3_IgrokMinus_, vPos4_IgrokMinus_, vPos12_IgrokMinus_ As Integer
        ' In each group the suffixes 1 to 5 hold columns 1, 2, 6, 7 and 3 of a row, in that order,
        ' so suffix 5 is always the tag column.
        Dim t_vPos1_Minus_1, t_vPos1_Minus_2, t_vPos1_Minus_3, t_vPos1_Minus_4, t_vPos1_Minus_5 As Integer
        Dim t_vPos12_Minus_1, t_vPos12_Minus_2, t_vPos12_Minus_3, t_vPos12_Minus_4, t_vPos12_Minus_5 As Integer
        Dim t_vPos4_Minus_1, t_vPos4_Minus_2, t_vPos4_Minus_3, t_vPos4_Minus_4, t_vPos4_Minus_5 As Integer

        ' vFlag
        Dim vFlag As Integer
        Dim vCourseOfPos1 As Integer

        ' Igrok is compared as a string; for any value other than "0" the whole player half is
        ' skipped and nothing reaches the Igrok53 table from here.
        If (Igrok = "0") Then

            For v1 = 0 To vNumPozicIgrok15 - 1
                vPos1_IgrokMinus_ = vPozicIgrok15(v1, 0)
                t_vPos1_Minus_1 = vPozicIgrok15(v1, 1)
                t_vPos1_Minus_2 = vPozicIgrok15(v1, 2)
                t_vPos1_Minus_3 = vPozicIgrok15(v1, 6)
                t_vPos1_Minus_4 = vPozicIgrok15(v1, 7)
                t_vPos1_Minus_5 = vPozicIgrok15(v1, 3)
                ' Row one qualifies only if none of its four linked positions makes
                ' fAdvantage_loss true; And does not short-circuit, so all four calls run every
                ' time.
                If (Not f2.fAdvantage_loss(t_vPos1_Minus_1)) And (Not f2.fAdvantage_loss(t_vPos1_Minus_2)) And (Not f2.fAdvantage_loss(t_vPos1_Minus_3)) And (Not f2.fAdvantage_loss(t_vPos1_Minus_4)) Then
                    For v2 = 0 To vNumPozicIgrok15 - 1
                        vPos2_IgrokMinus_ = vPozicIgrok15(v2, 0)
                        ' --------------
                        Select Case vPos2_IgrokMinus_
                            ' Row two is any row with row one's key; v2 may equal v1, but the tag
                            ' test below then fails because a row's tag equals itself, so one row
                            ' never plays both parts.
                            Case vPos1_IgrokMinus_
                                ' --------------
                                vPos12_IgrokMinus_ = vPozicIgrok15(v2, 0)
                                t_vPos12_Minus_1 = vPozicIgrok15(v2, 1)
                                t_vPos12_Minus_2 = vPozicIgrok15(v2, 2)
                                t_vPos12_Minus_3 = vPozicIgrok15(v2, 6)
                                t_vPos12_Minus_4 = vPozicIgrok15(v2, 7)
                                t_vPos12_Minus_5 = vPozicIgrok15(v2, 3)
                                ' Only columns 6 and 7 of row two are screened here; of its
                                ' columns 1 and 2, the one that row three's key matches is not
                                ' passed to fAdvantage_loss, and the other is tested later as
                                ' vCourseOfPos1.
                                If (t_vPos1_Minus_5 <> t_vPos12_Minus_5) And (Not f2.fAdvantage_loss(t_vPos12_Minus_3)) And (Not f2.fAdvantage_loss(t_vPos12_Minus_4)) Then
                                    ' --------------
                                    For v3 = 0 To vNumPozicIgrok15 - 1
                                        vPos3_IgrokMinus_ = vPozicIgrok15(v3, 0)
                                        ' --------------
                                        Select Case vPos3_IgrokMinus_
                                            ' Row three is any row keyed by either of row two's
                                            ' columns 1 and 2; rows keyed by any other value fall
                                            ' through the Select.
                                            Case t_vPos12_Minus_1, t_vPos12_Minus_2
                                                vPos4_IgrokMinus_ = vPozicIgrok15(v3, 0)
                                                t_vPos4_Minus_1 = vPozicIgrok15(v3, 1)
                                                t_vPos4_Minus_2 = vPozicIgrok15(v3, 2)
                                                t_vPos4_Minus_3 = vPozicIgrok15(v3, 6)
                                                t_vPos4_Minus_4 = vPozicIgrok15(v3, 7)
                                                t_vPos4_Minus_5 = vPozicIgrok15(v3, 3)
                                                ' Row three needs a tag unlike both earlier rows, so
                                                ' the chain spans three distinct tags, and all four
                                                ' of its linked positions must pass fAdvantage_loss.
                                                If (t_vPos12_Minus_5 <> t_vPos4_Minus_5) And (t_vPos1_Minus_5 <> t_vPos4_Minus_5) And (Not f2.fAdvantage_loss(t_vPos4_Minus_1)) And (Not f2.fAdvantage_loss(t_vPos4_Minus_2)) And (Not f2.fAdvantage_loss(t_vPos4_Minus_3)) And (Not f2.fAdvantage_loss(t_vPos4_Minus_4)) Then
                                                    ' --------------
                                                    vFlag = 0
                                                    ' vFlag was just reset, so this first test always
                                                    ' runs; if row two's columns 1 and 2 are equal it
                                                    ' wins and the second test is skipped.
                                                    If (vFlag = 0) Then
                                                        Select Case vPos3_IgrokMinus_
                                                            Case t_vPos12_Minus_1
                                                                vCourseOfPos1 = t_vPos12_Minus_2
                                                                vFlag = 1
                                                        End Select
                                                    End If
                                                    ' This compares row three's key with row two's
                                                    ' column 2 and takes row two's column 1 as the
                                                    ' leftover position when they match.
                                                    If (vFlag = 0) Then
                                                        Select Case vPos3_IgrokMinus_
                                                            Case t_vPos12_Minus_2
                                                                vCourseOfPos1 = t_vPos12_Minus_1
                                                                vFlag = 1
                                                        End Select
                                                    End If
                                                    If (vFlag = 1) Then
                                                        ' --------------
                                                        ' ýòî ìû êàê áû íå çíàåì 4, á.î.-2
                                                        If (Not f2.fAdvantage_loss(vCourseOfPos1)) Then
                                                            ' Each of row three's columns 1 and 2 is paired with
                                                            ' each of row one's columns 1 and 2, giving up to
                                                            ' four calls. Pairs of equal positions are skipped,
                                                            ' and fMass53 applies its own checks, so a call may
                                                            ' still add nothing. C_2F1 is the stored type, 2
                                                            ' selects the Igrok53 table and -1 fills the fourth
                                                            ' column.
                                                            If (t_vPos4_Minus_1 <> t_vPos1_Minus_1) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_1, t_vPos1_Minus_1, C_2F1, 2, -1)
                                                            End If
                                                            If (t_vPos4_Minus_2 <> t_vPos1_Minus_1) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_2, t_vPos1_Minus_1, C_2F1, 2, -1)
                                                            End If
                                                            If (t_vPos4_Minus_1 <> t_vPos1_Minus_2) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_1, t_vPos1_Minus_2, C_2F1, 2, -1)
                                                            End If
                                                            If (t_vPos4_Minus_2 <> t_vPos1_Minus_2) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_2, t_vPos1_Minus_2, C_2F1, 2, -1)
                                                            End If
                                                        End If
                                                        ' ---- 
                                                    End If
                                                End If
                                        End Select
                                    Next v3
                                End If
                        End Select
                    Next v2
                End If
            Next v1

            ' ---- 
        End If

        ' The same search runs on the opponent table whenever Protivnik is "0", whether or not the
        ' player half ran above.
        If (Protivnik = "0") Then
            For v1 = 0 To vNumPozicProtivnik15 - 1
                vPos1_IgrokMinus_ = vPozicProtivnik15(v1, 0)
                t_vPos1_Minus_1 = vPozicProtivnik15(v1, 1)
                t_vPos1_Minus_2 = vPozicProtivnik15(v1, 2)
                t_vPos1_Minus_3 = vPozicProtivnik15(v1, 6)
                t_vPos1_Minus_4 = vPozicProtivnik15(v1, 7)
                t_vPos1_Minus_5 = vPozicProtivnik15(v1, 3)
                ' Here the row filter is fAdvantage_prize_4Z instead of fAdvantage_loss, applied
                ' to the same columns 1, 2, 6 and 7.
                If (Not f2.fAdvantage_prize_4Z(t_vPos1_Minus_1)) And (Not f2.fAdvantage_prize_4Z(t_vPos1_Minus_2)) And (Not f2.fAdvantage_prize_4Z(t_vPos1_Minus_3)) And (Not f2.fAdvantage_prize_4Z(t_vPos1_Minus_4)) Then
                    ' ---
                    For v2 = 0 To vNumPozicProtivnik15 - 1
                        vPos2_IgrokMinus_ = vPozicProtivnik15(v2, 0)
                        ' --------------
                        Select Case vPos2_IgrokMinus_
                            Case vPos1_IgrokMinus_
                                ' --------------
                                vPos12_IgrokMinus_ = vPozicProtivnik15(v2, 0)
                                t_vPos12_Minus_1 = vPozicProtivnik15(v2, 1)
                                t_vPos12_Minus_2 = vPozicProtivnik15(v2, 2)
                                t_vPos12_Minus_3 = vPozicProtivnik15(v2, 6)
                                t_vPos12_Minus_4 = vPozicProtivnik15(v2, 7)
                                t_vPos12_Minus_5 = vPozicProtivnik15(v2, 3)
                                ' As in the player half, the differing-tag test keeps row one from
                                ' pairing with itself.
                                If (t_vPos1_Minus_5 <> t_vPos12_Minus_5) And (Not f2.fAdvantage_prize_4Z(t_vPos12_Minus_3)) And (Not f2.fAdvantage_prize_4Z(t_vPos12_Minus_4)) Then
                                    ' --------------
                                    For v3 = 0 To vNumPozicProtivnik15 - 1
                                        vPos3_IgrokMinus_ = vPozicProtivnik15(v3, 0)
                                        ' --------------
                                        Select Case vPos3_IgrokMinus_
                                            Case t_vPos12_Minus_1, t_vPos12_Minus_2
                                                vPos4_IgrokMinus_ = vPozicProtivnik15(v3, 0)
                                                t_vPos4_Minus_1 = vPozicProtivnik15(v3, 1)
                                                t_vPos4_Minus_2 = vPozicProtivnik15(v3, 2)
                                                t_vPos4_Minus_3 = vPozicProtivnik15(v3, 6)
                                                t_vPos4_Minus_4 = vPozicProtivnik15(v3, 7)
                                                t_vPos4_Minus_5 = vPozicProtivnik15(v3, 3)
                                                If (t_vPos12_Minus_5 <> t_vPos4_Minus_5) And (t_vPos1_Minus_5 <> t_vPos4_Minus_5) And (Not f2.fAdvantage_prize_4Z(t_vPos4_Minus_1)) And (Not f2.fAdvantage_prize_4Z(t_vPos4_Minus_2)) And (Not f2.fAdvantage_prize_4Z(t_vPos4_Minus_3)) And (Not f2.fAdvantage_prize_4Z(t_vPos4_Minus_4)) Then
                                                    ' --------------
                                                    vFlag = 0
                                                    If (vFlag = 0) Then
                                                        Select Case vPos3_IgrokMinus_
                                                            Case t_vPos12_Minus_1
                                                                vCourseOfPos1 = t_vPos12_Minus_2
                                                                vFlag = 1
                                                        End Select
                                                    End If
                                                    If (vFlag = 0) Then
                                                        Select Case vPos3_IgrokMinus_
                                                            Case t_vPos12_Minus_2
                                                                vCourseOfPos1 = t_vPos12_Minus_1
                                                                vFlag = 1
                                                        End Select
                                                    End If
                                                    If (vFlag = 1) Then
                                                        ' --------------
                                                        If (Not f2.fAdvantage_prize_4Z(vCourseOfPos1)) Then
                                                            If (t_vPos4_Minus_1 <> t_vPos1_Minus_1) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_1, t_vPos1_Minus_1, C_2F1, 1, -1)
                                                            End If
                                                            If (t_vPos4_Minus_2 <> t_vPos1_Minus_1) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_2, t_vPos1_Minus_1, C_2F1, 1, -1)
                                                            End If
                                                            If (t_vPos4_Minus_1 <> t_vPos1_Minus_2) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_1, t_vPos1_Minus_2, C_2F1, 1, -1)
                                                            End If
                                                            If (t_vPos4_Minus_2 <> t_vPos1_Minus_2) Then
                                                                ' 2-1-2
                                                                Call fMass53(t_vPos4_Minus_2, t_vPos1_Minus_2, C_2F1, 1, -1)
                                                            End If
                                                        End If
                                                        ' ---- 
                                                    End If
                                                End If
                                        End Select
                                    Next v3
                                End If
                        End Select
                    Next v2
                End If
                ' ---
            Next v1
        End If
    End Sub

    ''' <summary>
    ''' Stores the pair twice in the 53 table chosen by n: first (vPos1, vPos2), then (vPos2,
    ''' vPos1). Each row holds the two positions, vType and vPos3 in columns 0 to 3, and
    ''' f2.fAddElMass54 is called after each row with that row's first position. n = 2 writes to
    ''' vPozicIgrok53, n = 1 to vPozicProtivnik53, and any other n stores nothing. Example:
    ''' fMass53(30, 20, C_2F1, 2, -1) adds (30,20,C_2F1,-1) and (20,30,C_2F1,-1) and raises
    ''' vNumPozicIgrok53 by 2.
    ''' </summary>
    Private Sub fMass53(ByVal vPos1 As Integer, ByVal vPos2 As Integer, ByVal vType As Integer, ByVal n As Integer, ByVal vPos3 As Integer)
        ' Both counts are checked whatever n is, so once either table holds more than 19999 rows
        ' nothing is added to either; the two branches hold only a comment and leave silently.
        If vNumPozicIgrok53 > 19999 Then
            ' warning
        ElseIf vNumPozicProtivnik53 > 19999 Then
            ' warning
        Else
            ' Only vPos1 is checked for sign here; vPos2 is screened only by fCourseIsResolved.
            If vPos1 < 0 Then Exit Sub
            ' Both positions must pass f2.fCourseIsResolved for the same n before anything is
            ' written, so a rejected pair leaves the counts untouched and fAddElMass54 uncalled.
            If Not (f2.fCourseIsResolved(vPos1, n)) Then Exit Sub
            If Not (f2.fCourseIsResolved(vPos2, n)) Then Exit Sub
            If (((vPos1 = 100) And (vPos2 = 100)) Or ((vPos1 = 122) And (vPos2 = 79))) And (vType = 1) And (vPos3 = -1) Then v1 = v1
            If (n = 2) Then
                vPozicIgrok53(vNumPozicIgrok53, 0) = vPos1
                vPozicIgrok53(vNumPozicIgrok53, 1) = vPos2
                vPozicIgrok53(vNumPozicIgrok53, 2) = vType
                vPozicIgrok53(vNumPozicIgrok53, 3) = vPos3
                ' The count is raised before the reversed row is written, so that row lands at the
                ' next index instead of overwriting the first.
                vNumPozicIgrok53 = vNumPozicIgrok53 + 1
                ' ----
                f2.fAddElMass54(vPos1, n)
                ' ----
                vPozicIgrok53(vNumPozicIgrok53, 0) = vPos2
                vPozicIgrok53(vNumPozicIgrok53, 1) = vPos1
                vPozicIgrok53(vNumPozicIgrok53, 2) = vType
                vPozicIgrok53(vNumPozicIgrok53, 3) = vPos3
                vNumPozicIgrok53 = vNumPozicIgrok53 + 1
                f2.fAddElMass54(vPos2, n)
            End If
            If (n = 1) Then
                vPozicProtivnik53(vNumPozicProtivnik53, 0) = vPos1
                vPozicProtivnik53(vNumPozicProtivnik53, 1) = vPos2
                vPozicProtivnik53(vNumPozicProtivnik53, 2) = vType
                vPozicProtivnik53(vNumPozicProtivnik53, 3) = vPos3
                vNumPozicProtivnik53 = vNumPozicProtivnik53 + 1
                ' ----
                f2.fAddElMass54(vPos1, n)
                ' ----
                vPozicProtivnik53(vNumPozicProtivnik53, 0) = vPos2
                vPozicProtivnik53(vNumPozicProtivnik53, 1) = vPos1
                vPozicProtivnik53(vNumPozicProtivnik53, 2) = vType
                vPozicProtivnik53(vNumPozicProtivnik53, 3) = vPos3
                vNumPozicProtivnik53 = vNumPozicProtivnik53 + 1
                ' ----
                f2.fAddElMass54(vPos2, n)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs the fine-tuning passes one after another, starting with f2F2_2_2; they share the
    ''' class's tables, so moving a call changes the state each later pass starts from.
    ''' </summary>
    Private Sub f2FineTuning()
        ' 2-2-2 ÊÓÇÍÅ×ÈÊ - cut
        f2F2_2_2()
        '  1-¸Á
        f2F1B_2()
        ' 4Z tuning
        f2F4Z_1()
        ' 3Z tuning
        f2F3Z_2()
        ' 2Z tuning
        f2F2Z_3()
        ' 4 1-¸Á cut
        f2FMass40_1_AtDagger()
        ' 3 tuning
        f2F3_1()
        ' 2 core 
        f2F2_2()
        ' 6 - */3 \/3
        f2F6ZDagger_3Dagger_or_3ZDagger()
    End Sub
    ''' <summary>
    ''' Scans the opponent's 24 table for the first row whose key (column 0) also keys two rows of
    ''' vPozicProtivnik15 with distinct tags (column 3), neither equal to the 24 row's columns 2 or
    ''' 3. On the first hit it stores that key in vPozicIgrok, sets vFlag3 to 1 and returns; with no
    ''' hit both stay as they were. Example: a 24 row with key 15 and columns 2, 3 holding 1, 2
    ''' qualifies if key-15 rows are tagged 3 and 4, but not if they are tagged 1 and 3.
    ''' </summary>
    Private Sub f3_2_2_CrossingClosing()
        Dim vYaschZActiveProtv1, v2, v3 As Integer
        Dim vCourseOfPos1, vPos1_Plus_1, t_vPos1_Plus_2, t_vPos1_Plus_3, t_vPos1_Plus_4, t_vPos1_Plus_5 As Integer
        Dim vPos12_IgrokMinus_, t_vPos12_Minus_1, t_vPos12_Minus_2, t_vPos12_Minus_3, t_vPos12_Minus_4, t_vPos12_Minus_5 As Integer
        Dim vPos2_IgrokMinus_, t_vPos2_Minus_1, t_vPos2_Minus_2, t_vPos2_Minus_3, t_vPos2_Minus_4, t_vPos2_Minus_5 As Integer

        ' ——————————————————
        For vYaschZActiveProtv1 = 0 To vNumPozicProtivnik24 - 1
            vCourseOfPos1 = vPozicProtivnik24(vYaschZActiveProtv1, 1)
            t_vPos1_Plus_3 = vPozicProtivnik24(vYaschZActiveProtv1, 4)
            t_vPos1_Plus_4 = vPozicProtivnik24(vYaschZActiveProtv1, 5)
            t_vPos1_Plus_2 = vPozicProtivnik24(vYaschZActiveProtv1, 2)
            t_vPos1_Plus_5 = vPozicProtivnik24(vYaschZActiveProtv1, 3)
            vPos1_Plus_1 = vPozicProtivnik24(vYaschZActiveProtv1, 0)
            ' ---------
            For v2 = 0 To vNumPozicProtivnik15 - 1
                ' vPos1_1 is not declared in this method, so this loop and the inner one overwrite
                ' a variable shared with the rest of the class.
                vPos1_1 = vPozicProtivnik15(v2, 0)
                ' --------------
                Select Case vPos1_1
                    Case vPos1_Plus_1
                        ' --------------
                        vPos12_IgrokMinus_ = vPozicProtivnik15(v2, 0)
                        t_vPos12_Minus_1 = vPozicProtivnik15(v2, 1)
                        t_vPos12_Minus_2 = vPozicProtivnik15(v2, 2)
                        t_vPos12_Minus_3 = vPozicProtivnik15(v2, 6)
                        t_vPos12_Minus_4 = vPozicProtivnik15(v2, 7)
                        t_vPos12_Minus_5 = vPozicProtivnik15(v2, 3)
                        ' The first matching row must carry a tag different from both of the 24
                        ' row's columns 2 and 3.
                        If (t_vPos1_Plus_2 <> t_vPos12_Minus_5) And (t_vPos1_Plus_5 <> t_vPos12_Minus_5) Then
                            ' --------------
                            For v3 = 0 To vNumPozicProtivnik15 - 1
                                vPos1_1 = vPozicProtivnik15(v3, 0)
                                ' --------------
                                Select Case vPos1_1
                                    ' The inner loop matches the same key again; requiring a tag
                                    ' unlike the first row's excludes that row itself, so two
                                    ' distinct rows are needed.
                                    Case vPos1_Plus_1
                                        vPos2_IgrokMinus_ = vPozicProtivnik15(v3, 0)
                                        t_vPos2_Minus_1 = vPozicProtivnik15(v3, 1)
                                        t_vPos2_Minus_2 = vPozicProtivnik15(v3, 2)
                                        t_vPos2_Minus_3 = vPozicProtivnik15(v3, 6)
                                        t_vPos2_Minus_4 = vPozicProtivnik15(v3, 7)
                                        t_vPos2_Minus_5 = vPozicProtivnik15(v3, 3)
                                        If (t_vPos2_Minus_5 <> t_vPos12_Minus_5) And (t_vPos1_Plus_2 <> t_vPos2_Minus_5) And (t_vPos1_Plus_5 <> t_vPos2_Minus_5) Then
                                            ' --------------
                                            vPozicIgrok = vPos1_Plus_1
                                            vFlag3 = 1
                                            ' Exit Sub leaves all three loops, so later rows in
                                            ' either table are never looked at once a match is
                                            ' found.
                                            Exit Sub
                                        End If
                                End Select
                            Next v3
                        End If
                End Select
            Next v2
        Next vYaschZActiveProtv1
        ' ——————————————————
        ' cut - 04.07.2008 23:07
    End Sub

    ''' <summary>
    ''' Follows a chain across four tables. It starts at a vPozicProtivnik20 row whose key also keys
    ''' a vPozicProtivnik30 row. The Protivnik20 row's column 1 keys a vPozicIgrok20 row, and that
    ''' row's column 1 keys a vPozicIgrok15 row. If that last row passes its checks and names the
    ''' opponent key in column 1 or 2, the key goes into vPozicIgrok, vFlag3 becomes 1 and the
    ''' method returns; otherwise shared state is left unchanged.
    ''' </summary>
    Private Sub fProtection_4_FineTuning2_8_2()
        'PROTECTION
        Dim v5, v6, v7, v8 As Integer
        Dim vProtiv5, vProtiv3 As Integer
        Dim t_vPos3_Minus_1, t_vPos3_Minus_2, t_vPos3_Minus_3, t_vPos3_Minus_4, t_vPos3_Minus_5, t_vPos3_Minus_6, t_vPos3_Minus_7 As Integer
        Dim t_vPos4_Minus_1 As Integer
        Dim vProtect_PosIgrok3, vProtect_PosIgrok4, vProtect_PosIgrok5 As Integer
        Dim vProtect_PosPlus_3_4_4_3 As Integer

        ' 0000 ïîäâåðæäåíèå ôèíåëà

        ' vFlag
        Dim vFlag As Integer

        For v5 = 0 To vNumPozicProtivnik20 - 1
            vProtiv5 = vPozicProtivnik20(v5, 0)
            t_vPos3_Minus_1 = vPozicProtivnik20(v5, 1)

            If (True) Then
                '5-7 
                ' —————————
                ' 8.8.3, 8.9
                For v6 = 0 To vNumPozicProtivnik30 - 1
                    vProtiv3 = vPozicProtivnik30(v6, 0)
                    ' Inside this Case vProtiv3 equals vProtiv5, so any value finally stored in
                    ' vPozicIgrok is the key of the vPozicProtivnik20 row.
                    Select Case vProtiv3
                        ' —————
                        Case vProtiv5
                            ' —————
                            For v7 = 0 To vNumPozicIgrok20 - 1
                                t_vPos4_Minus_1 = vPozicIgrok20(v7, 0)
                                Select Case t_vPos4_Minus_1
                                    Case t_vPos3_Minus_1
                                        vProtect_PosIgrok4 = vPozicIgrok20(v7, 0)
                                        ' Column 1 of the matched vPozicIgrok20 row is the key
                                        ' used to find the vPozicIgrok15 row; that row's tag must
                                        ' differ from columns 3, 4 and 5 here.
                                        vProtect_PosIgrok5 = vPozicIgrok20(v7, 1)
                                        ' ————————-——-
                                        If True Then
                                            ' ——————————————————
                                            For v8 = 0 To vNumPozicIgrok15 - 1
                                                t_vPos3_Minus_2 = vPozicIgrok15(v8, 0)
                                                Select Case t_vPos3_Minus_2
                                                    Case vProtect_PosIgrok5
                                                        ' ——————————
                                                        vProtect_PosIgrok3 = vPozicIgrok15(v8, 0)
                                                        t_vPos3_Minus_3 = vPozicIgrok15(v8, 1)
                                                        t_vPos3_Minus_4 = vPozicIgrok15(v8, 2)
                                                        t_vPos3_Minus_5 = vPozicIgrok15(v8, 6)
                                                        t_vPos3_Minus_6 = vPozicIgrok15(v8, 7)
                                                        t_vPos3_Minus_7 = vPozicIgrok15(v8, 3)
                                                        ' The vPozicIgrok15 row must pass several checks:
                                                        ' its key must be resolved for n = 2, its tag in
                                                        ' column 3 must differ from columns 3, 4 and 5 of
                                                        ' the vPozicIgrok20 row, and fNotToLoseAdvantage
                                                        ' must accept columns 6 and 7 with arguments -1, -1,
                                                        ' 7. Every term is evaluated, since And does not
                                                        ' short-circuit.
                                                        If f2.fCourseIsResolved(t_vPos3_Minus_2, 2) And (t_vPos3_Minus_7 <> vPozicIgrok20(v7, 3)) And (t_vPos3_Minus_7 <> vPozicIgrok20(v7, 4)) And (t_vPos3_Minus_7 <> vPozicIgrok20(v7, 5)) And f2.fNotToLoseAdvantage(t_vPos3_Minus_5, -1, -1, 7) And f2.fNotToLoseAdvantage(t_vPos3_Minus_6, -1, -1, 7) Then
                                                            ' ——————————————————
                                                            '  õ 8.8.3, 8.9
                                                            vFlag = 0
                                                            Select Case vFlag
                                                                Case 0
                                                                    ' These tests find which of columns 1 and 2 holds
                                                                    ' the opponent key and take the other one. Example:
                                                                    ' columns 1 and 2 holding 12 and 18 with vProtiv3 =
                                                                    ' 18 give vProtect_PosPlus_3_4_4_3 = 12; if neither
                                                                    ' matches, vFlag stays 0 and the row is passed over.
                                                                    If (t_vPos3_Minus_3 = vProtiv3) Then
                                                                        vProtect_PosPlus_3_4_4_3 = t_vPos3_Minus_4
                                                                        vFlag = 1
                                                                    End If
                                                            End Select
                                                            Select Case vFlag
                                                                Case 0
                                                                    If (t_vPos3_Minus_4 = vProtiv3) Then
                                                                        vProtect_PosPlus_3_4_4_3 = t_vPos3_Minus_3
                                                                        vFlag = 1
                                                                    End If
                                                            End Select
                                                            Select Case vFlag
                                                                Case 1
                                                                    ' The leftover position must not trigger
                                                                    ' fAdvantage_loss, and the opponent key itself must
                                                                    ' be resolved for n = 2; the first row in loop order
                                                                    ' that passes is chosen.
                                                                    If (Not f2.fAdvantage_loss(vProtect_PosPlus_3_4_4_3)) And f2.fCourseIsResolved(vProtiv3, 2) Then
                                                                        vPozicIgrok = vProtiv3
                                                                        vFlag3 = 1
                                                                        Exit Sub
                                                                    End If
                                                            End Select
                                                            ' ——————————
                                                        End If
                                                End Select
                                            Next v8
                                        End If
                                End Select
                            Next v7

                    End Select
                Next v6
                ' —————————
            End If
        Next v5
        ' ——————————————————


        ' cut - 28.02.2009 12:52
    End Sub
End Class
