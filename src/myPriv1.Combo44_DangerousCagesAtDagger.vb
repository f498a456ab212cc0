' Picks a value for vPozicIgrok, and signals the choice by setting vFlag3 to 1, by scanning
' class-level tables whose rows are linked to one another through equal column 0 values. It also
' builds the lists vPozicProtivnik50 and vPozicIgrok50. fMass37_NotMass50 and fCombo44 search for
' a qualifying candidate and stop at the first one; when nothing qualifies, both fields keep their
' previous values. fDangerousCagesAtDagger joins one side's 24, 15 and 20 tables with the other
' side's tables and appends pairs through fIf23_50, which stops both lists once either passes
' BLOCK_SIZE. Each per-value decision is a Boolean check called on f2, and the Igrok and Protivnik
' strings ("0" or "+") select which branches run.
Partial Public Class myPriv1


    ''' <summary>
    ''' Makes up to three passes over the rows of vPozicProtivnik37 whose column 1 is 1 and which
    ''' pass both f2 checks. Pass 0 accepts a row key that is also listed in vPozicProtivnik33. Pass
    ''' 1 accepts a key found in column 0 of vPozicProtivnik20 whose paired column 1 fails
    ''' fAdvantage_prize_4Z. Pass 2 accepts the first candidate at all. The earliest pass that finds
    ''' a candidate wins, so a later row preferred by pass 0 beats an earlier row that only
    ''' satisfies pass 2.
    ''' </summary>
    Private Sub fMass37_NotMass50()
        Dim k1, i, a, b, k, j, f As Integer
        ' Only runs when Igrok is "+"; otherwise vPozicIgrok and vFlag3 keep whatever they held.
        If Igrok = "+" Then
            j = 0
            ' j counts the passes; the loop has no condition of its own and ends either via Exit
            ' While on a hit or via the test after the For.
            While True
                For a = 0 To vNumPozicProtivnik37 - 1
                    k1 = vPozicProtivnik37(a, 0)
                    i = vPozicProtivnik37(a, 1)
                    Select Case i
                        Case 1
                            ' Both checks are joined with And, not AndAlso, so
                            ' fCheck_DangerousCagesAtDagger is called even when fCourseIsResolved
                            ' returns False.
                            If f2.fCourseIsResolved(k1, 2) And f2.fCheck_DangerousCagesAtDagger(k1) = False Then
                                ' Pass 0 is a linear search for k1 in vPozicProtivnik33; Exit
                                ' While leaves both inner For loops and the While at once.
                                If j = 0 Then
                                    For b = 0 To vNumPozicProtivnik33 - 1
                                        k = vPozicProtivnik33(b)
                                        If k = k1 Then
                                            vPozicIgrok = k1
                                            vFlag3 = 1
                                            Exit While
                                        End If
                                    Next
                                End If
                                ' Pass 1: the same key may appear in several vPozicProtivnik20
                                ' rows, and any one whose column 1 fails fAdvantage_prize_4Z is
                                ' enough.
                                If j = 1 Then
                                    For b = 0 To vNumPozicProtivnik20 - 1
                                        k = vPozicProtivnik20(b, 0)
                                        If k = k1 Then
                                            f = vPozicProtivnik20(b, 1)
                                            If f2.fAdvantage_prize_4Z(f) = False Then
                                                vPozicIgrok = k1
                                                vFlag3 = 1
                                                Exit While
                                            End If
                                        End If
                                    Next
                                End If
                                ' Pass 2 takes the first candidate; Exit For only leaves the row
                                ' loop, and the test below then ends the While because j is 2.
                                If j = 2 Then
                                    vPozicIgrok = k1
                                    vFlag3 = 1
                                    Exit For
                                End If
                            End If
                    End Select
                Next
                ' Stops after pass 2 whether or not anything was found, so vPozicProtivnik37 is
                ' scanned at most three times. Example: with no candidate in passes 0 and 1, j
                ' runs 0, 1, 2 and the loop exits here.
                If j <> 0 And j <> 1 Then Exit While
                j = j + 1
            End While
        End If
    End Sub


    ''' <summary>
    ''' Runs two mirrored joins. When Igrok is "0", it scans the Protivnik tables and feeds
    ''' vPozicProtivnik50 (n = 1). When Protivnik is "0", it scans the Igrok tables and feeds
    ''' vPozicIgrok50 (n = 2). Both halves run if both strings are "0". Rows are matched only by
    ''' equal column 0 values, and a pair is appended once per matching inner row, so the same
    ''' values can appear in a 50 list several times.
    ''' </summary>
    Private Sub fDangerousCagesAtDagger()
        Dim X1_ProtivnikF, X1_ProtivnikH, X1_ProtivnikJ, X1_ProtivnikP, X1_ProtivnikN, X1_ProtivnikL As Integer
        Dim X1_Protivnik15, X1_Protivnik13 As Integer
        Dim X1_Protivnik2F6 As Integer
        Dim X1_Protivnik, X1_Igrok, X1_Protivnik6, X1_Igrok15, X1_Igrok13, X1_Igrok9, X1_Igrok7, X1_Igrok4, X1_Igrok2F6, X1_ProtivnikF6, X1_ProtivnikF8 As Integer
        Dim X1_IgrokH, X1_IgrokJ, X1_IgrokN, X1_IgrokF6, X1_IgrokP As Integer

        ' Column 0 of each vPozicProtivnik24 row is the key used to find matching rows in
        ' vPozicProtivnik15, vPozicIgrok24 and vPozicIgrok20.
        If Igrok = "0" Then
            For i = 0 To vNumPozicProtivnik24 - 1

                X1_ProtivnikH = vPozicProtivnik24(i, 1)
                X1_ProtivnikJ = vPozicProtivnik24(i, 4)
                X1_ProtivnikN = vPozicProtivnik24(i, 5)
                X1_ProtivnikF6 = vPozicProtivnik24(i, 2)
                X1_ProtivnikP = vPozicProtivnik24(i, 3)
                X1_ProtivnikL = vPozicProtivnik24(i, 0)
                X1_Igrok7 = vPozicProtivnik24(i, 6)
                X1_Igrok4 = vPozicProtivnik24(i, 7)
                X1_Igrok2F6 = vPozicProtivnik24(i, 8)
                For j = 0 To vNumPozicProtivnik15 - 1

                    X1_Protivnik = vPozicProtivnik15(j, 0)
                    If X1_Protivnik = X1_ProtivnikL Then
                        X1_ProtivnikF = vPozicProtivnik15(j, 0)
                        X1_Protivnik15 = vPozicProtivnik15(j, 1)
                        X1_Protivnik13 = vPozicProtivnik15(j, 2)
                        X1_Igrok9 = vPozicProtivnik15(j, 6)
                        X1_ProtivnikF8 = vPozicProtivnik15(j, 7)
                        X1_Igrok15 = vPozicProtivnik15(j, 3)
                        X1_Igrok13 = vPozicProtivnik15(j, 8)
                        X1_Protivnik6 = vPozicProtivnik15(j, 4)
                        X1_Protivnik2F6 = vPozicProtivnik15(j, 5)
                        ' A 15-row qualifies only when column 6 of the 24-row and column 8 of the
                        ' 15-row are both zero, and neither column 4 nor column 5 of the 15-row
                        ' satisfies fAdvantage_prize_4Z_2.
                        If X1_Igrok7 = 0 And X1_Igrok13 = 0 And f2.fAdvantage_prize_4Z_2(X1_Protivnik6) = False And f2.fAdvantage_prize_4Z_2(X1_Protivnik2F6) = False Then
                            For ii = 0 To vNumPozicIgrok24 - 1
                                X1_Protivnik = vPozicIgrok24(ii, 0)
                                If X1_Protivnik = X1_ProtivnikL Then
                                    X1_IgrokH = vPozicIgrok24(ii, 1)
                                    X1_IgrokJ = vPozicIgrok24(ii, 4)
                                    X1_IgrokN = vPozicIgrok24(ii, 5)
                                    X1_IgrokF6 = vPozicIgrok24(ii, 2)
                                    X1_IgrokP = vPozicIgrok24(ii, 3)
                                    X1_Igrok = vPozicIgrok24(ii, 0)
                                    ' Column 1 of the other side's row must differ from columns 4
                                    ' and 5 of this 24-row and from columns 6 and 7 of the 15-row,
                                    ' and its own columns 4 and 5 must fail fAdvantage_loss_2.
                                    ' When all of that holds, columns 1 and 2 of the 15-row go to
                                    ' vPozicProtivnik50.
                                    If X1_IgrokH <> X1_ProtivnikJ And X1_IgrokH <> X1_ProtivnikN And X1_IgrokH <> X1_Igrok9 And X1_IgrokH <> X1_ProtivnikF8 And f2.fAdvantage_loss_2(X1_IgrokJ) = False And f2.fAdvantage_loss_2(X1_IgrokN) = False Then
                                        fIf23_50(X1_Protivnik15, 1)
                                        fIf23_50(X1_Protivnik13, 1)
                                    End If
                                End If
                            Next
                            ' Independent of the loop above: each vPozicIgrok20 row with the same
                            ' key whose column 1 fails fAdvantage_loss appends the same pair
                            ' again, so one 15-row can add its pair several times.
                            For ii = 0 To vNumPozicIgrok20 - 1
                                X1_Protivnik = vPozicIgrok20(ii, 0)
                                If X1_Protivnik = X1_ProtivnikL Then
                                    X1_IgrokH = vPozicIgrok20(ii, 1)
                                    If f2.fAdvantage_loss(X1_IgrokH) = False Then
                                        fIf23_50(X1_Protivnik15, 1)
                                        fIf23_50(X1_Protivnik13, 1)
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        End If
        ' Mirrors the first half with the Igrok and Protivnik tables swapped. The f2 checks swap
        ' too: fAdvantage_loss_2 applies to this side's 15-row, and fAdvantage_prize_4Z_2 or
        ' fAdvantage_prize_4Z to the other side's rows. Results go to vPozicIgrok50.
        If Protivnik = "0" Then
            For i = 0 To vNumPozicIgrok24 - 1

                X1_ProtivnikH = vPozicIgrok24(i, 1)
                X1_ProtivnikJ = vPozicIgrok24(i, 4)
                X1_ProtivnikN = vPozicIgrok24(i, 5)
                X1_ProtivnikF6 = vPozicIgrok24(i, 2)
                X1_ProtivnikP = vPozicIgrok24(i, 3)
                X1_Igrok = vPozicIgrok24(i, 0)
                X1_Igrok7 = vPozicIgrok24(i, 6)
                X1_Igrok4 = vPozicIgrok24(i, 7)
                X1_Igrok2F6 = vPozicIgrok24(i, 8)
                For ii = 0 To vNumPozicIgrok15 - 1

                    X1_Protivnik = vPozicIgrok15(ii, 0)
                    If X1_Protivnik = X1_Igrok Then
                        X1_ProtivnikF = vPozicIgrok15(ii, 0)
                        X1_Protivnik15 = vPozicIgrok15(ii, 1)
                        X1_Protivnik13 = vPozicIgrok15(ii, 2)
                        X1_Igrok9 = vPozicIgrok15(ii, 6)
                        X1_ProtivnikF8 = vPozicIgrok15(ii, 7)
                        X1_Igrok15 = vPozicIgrok15(ii, 3)
                        X1_Igrok13 = vPozicIgrok15(ii, 8)
                        X1_Protivnik6 = vPozicIgrok15(ii, 4)
                        X1_Protivnik2F6 = vPozicIgrok15(ii, 5)
                        If X1_Igrok7 = 0 And X1_Igrok13 = 0 And f2.fAdvantage_loss_2(X1_Protivnik6) = False And f2.fAdvantage_loss_2(X1_Protivnik2F6) = False Then
                            For j = 0 To vNumPozicProtivnik24 - 1
                                X1_Protivnik = vPozicProtivnik24(j, 0)
                                If X1_Protivnik = X1_Igrok Then
                                    X1_IgrokH = vPozicProtivnik24(j, 1)
                                    X1_IgrokJ = vPozicProtivnik24(j, 4)
                                    X1_IgrokN = vPozicProtivnik24(j, 5)
                                    X1_IgrokF6 = vPozicProtivnik24(j, 2)
                                    X1_IgrokP = vPozicProtivnik24(j, 3)
                                    X1_Protivnik = vPozicProtivnik24(j, 0)
                                    ' Same exclusion test as in the first half with the same
                                    ' column roles, but the other side's columns 4 and 5 are
                                    ' checked with fAdvantage_prize_4Z_2.
                                    If X1_IgrokH <> X1_ProtivnikJ And X1_IgrokH <> X1_ProtivnikN And X1_IgrokH <> X1_Igrok9 And X1_IgrokH <> X1_ProtivnikF8 And f2.fAdvantage_prize_4Z_2(X1_IgrokJ) = False And f2.fAdvantage_prize_4Z_2(X1_IgrokN) = False Then
                                        fIf23_50(X1_Protivnik15, 2)
                                        fIf23_50(X1_Protivnik13, 2)
                                    End If
                                End If
                            Next
                            ' Each matching vPozicProtivnik20 row whose column 1 fails
                            ' fAdvantage_prize_4Z appends the pair once more.
                            For j = 0 To vNumPozicProtivnik20 - 1
                                X1_Protivnik = vPozicProtivnik20(j, 0)
                                If X1_Protivnik = X1_Igrok Then
                                    X1_IgrokH = vPozicProtivnik20(j, 1)
                                    If f2.fAdvantage_prize_4Z(X1_IgrokH) = False Then
                                        fIf23_50(X1_Protivnik15, 2)
                                        fIf23_50(X1_Protivnik13, 2)

                                    End If
                                End If
                            Next

                        End If
                    End If
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' Appends k1 to vPozicProtivnik50 when n is 1 or to vPozicIgrok50 when n is 2; any other n
    ''' does nothing.
    ''' </summary>
    Private Sub fIf23_50(ByVal k1 As Integer, ByVal n As Integer)
        ' Both counts are checked whatever n is, so once either count is above BLOCK_SIZE, appends
        ' to both lists stop silently. Example: with a count equal to BLOCK_SIZE, the value is
        ' still written at index BLOCK_SIZE and the count becomes BLOCK_SIZE + 1, after which
        ' every call returns early.
        If vNumPozicIgrok50 > BLOCK_SIZE Then Exit Sub
        If vNumPozicProtivnik50 > BLOCK_SIZE Then Exit Sub
        If n = 1 Then
            vPozicProtivnik50(vNumPozicProtivnik50) = k1
            vNumPozicProtivnik50 = vNumPozicProtivnik50 + 1
        End If
        If n = 2 Then
            If k1 = 126 Then v1 = v1
            vPozicIgrok50(vNumPozicIgrok50) = k1
            vNumPozicIgrok50 = vNumPozicIgrok50 + 1
        End If
    End Sub

    ''' <summary>
    ''' Follows a chain of rows in one side's tables and stops at the first full match. n = 2 walks
    ''' the Igrok tables and n = 1 the Protivnik tables; either way the result goes to vPozicIgrok
    ''' with vFlag3 = 1. Any other n does nothing.
    ''' </summary>
    Private Sub fCombo44(ByVal n As Integer)
        Dim X1_Igrok, X1_Igrok15, X1_Igrok13, X1_Igrok9, X1_Igrok7, X1_Protivnik, X1_Protivnik15, X1_Protivnik13, X1_Protivnik9, X1_Protivnik7, m As Integer
        Dim Pr_Min_Protivnik, Pr_Min_Igrok, X1_Igrok4, X1_Igrok2F6, X1_Igrok2H, X1_Igrok2J, X1_Igrok2N, X1_Igrok2L, X1_Igrok2D As Integer
        Dim X1_Protivnik2L, X1_Protivnik4, X1_Protivnik2F6, X1_Protivnik2H, X1_Protivnik2J, X1_Protivnik2N, X1_Protivnik2D As Integer
        Dim flag2, flag3, Igrok_Razmen_Fixed, Igrok_Razmen, Protivnik_Razmen_Fixed, Protivnik_Razmen As Integer

        ' The chain for n = 2 is a vPozicIgrok15 row, then a vPozicIgrok20 row with the same key,
        ' then a vPozicIgrok27 row keyed by column 1 or 2 of the 15-row, then a vPozicIgrok24 row
        ' keyed by column 1 or 2 of the 27-row.
        If n = 2 Then
            For i = 0 To vNumPozicIgrok15 - 1

                X1_Igrok = vPozicIgrok15(i, 0)
                X1_Igrok15 = vPozicIgrok15(i, 1)
                X1_Igrok13 = vPozicIgrok15(i, 2)
                X1_Igrok9 = vPozicIgrok15(i, 6)
                X1_Igrok7 = vPozicIgrok15(i, 7)
                X1_Igrok4 = vPozicIgrok15(i, 3)
                ' Columns 6 and 7 of the 15-row must both fail fAdvantage_loss before its 20-rows
                ' are examined.
                If f2.fAdvantage_loss(X1_Igrok9) = False And f2.fAdvantage_loss(X1_Igrok7) = False Then
                    For j = 0 To vNumPozicIgrok20 - 1

                        X1_Protivnik = vPozicIgrok20(j, 0)
                        If X1_Protivnik = X1_Igrok Then
                            Pr_Min_Igrok = vPozicIgrok20(j, 0)
                            Pr_Min_Protivnik = vPozicIgrok20(j, 1)
                            ' Unlike the n = 1 branch, this requires fNotToLoseAdvantage to return
                            ' True for column 1 of the 20-row.
                            If f2.fNotToLoseAdvantage(Pr_Min_Protivnik, -1, -1, 1) Then
                                For m = 0 To vNumPozicIgrok27 - 1
                                    X1_Protivnik = vPozicIgrok27(m, 0)
                                    If X1_Protivnik = X1_Igrok15 Or X1_Protivnik = X1_Igrok13 Then
                                        X1_Protivnik15 = vPozicIgrok27(m, 0)
                                        X1_Protivnik13 = vPozicIgrok27(m, 1)
                                        X1_Protivnik9 = vPozicIgrok27(m, 2)
                                        X1_Protivnik7 = vPozicIgrok27(m, 3)
                                        X1_Protivnik4 = vPozicIgrok27(m, 4)
                                        ' Sets Igrok_Razmen_Fixed to the partner of the matched
                                        ' value, the other one of the 15-row pair. Example: if
                                        ' columns 1 and 2 are 20 and 27 and the 27-row key is 27,
                                        ' it becomes 20. Given the test above, flag2 always ends
                                        ' as 1 here, and the column 1 test wins if both columns
                                        ' hold the same value.
                                        flag2 = 0
                                        If flag2 = 0 Then
                                            If X1_Protivnik = X1_Igrok15 Then
                                                Igrok_Razmen_Fixed = X1_Igrok13
                                                flag2 = 1
                                            End If
                                        End If
                                        If flag2 = 0 Then
                                            If X1_Protivnik = X1_Igrok13 Then
                                                Igrok_Razmen_Fixed = X1_Igrok15
                                                flag2 = 1
                                            End If
                                        End If
                                        If flag2 = 1 Then
                                            If f2.fAdvantage_loss(Igrok_Razmen_Fixed) = False Then
                                                ' Next link of the chain: 24-rows keyed by column 1
                                                ' or column 2 of the current 27-row.
                                                For ij = 0 To vNumPozicIgrok24 - 1
                                                    X1_Protivnik = vPozicIgrok24(ij, 0)
                                                    If X1_Protivnik = X1_Protivnik13 Or X1_Protivnik = X1_Protivnik9 Then
                                                        X1_Igrok2H = vPozicIgrok24(ij, 1)
                                                        X1_Igrok2J = vPozicIgrok24(ij, 4)
                                                        X1_Igrok2N = vPozicIgrok24(ij, 5)
                                                        X1_Igrok2L = vPozicIgrok24(ij, 2)
                                                        X1_Igrok2D = vPozicIgrok24(ij, 3)
                                                        X1_Igrok2F6 = vPozicIgrok24(ij, 0)
                                                        ' A 24-row is skipped when its columns 2 and 3 equal
                                                        ' columns 3 and 4 of the 27-row, in either order.
                                                        ' Label 1 sits on Next, so GoTo 1 acts like Continue
                                                        ' For.
                                                        If (X1_Igrok2L = X1_Protivnik7 And X1_Igrok2D = X1_Protivnik4) Or (X1_Igrok2D = X1_Protivnik7 And X1_Igrok2L = X1_Protivnik4) Then GoTo 1
                                                        ' If Igrok is "+", column 1 of the 24-row must also
                                                        ' differ from Igrok_Razmen_Fixed; if Igrok is
                                                        ' neither "0" nor "+", no 24-row can pass. Columns
                                                        ' 1, 4 and 5 must all fail fAdvantage_loss.
                                                        If (Igrok = "0" Or (Igrok = "+" And Igrok_Razmen_Fixed <> X1_Igrok2H)) And f2.fAdvantage_loss(X1_Igrok2H) = False And f2.fAdvantage_loss(X1_Igrok2J) = False And f2.fAdvantage_loss(X1_Igrok2N) = False Then
                                                            ' Same partner trick as with flag2: Igrok_Razmen
                                                            ' becomes whichever of columns 1 and 2 of the 27-row
                                                            ' did not match the 24-row key.
                                                            flag3 = 0
                                                            If flag3 = 0 Then
                                                                If X1_Protivnik = X1_Protivnik13 Then
                                                                    Igrok_Razmen = X1_Protivnik9
                                                                    flag3 = 1
                                                                End If
                                                            End If
                                                            If flag3 = 0 Then
                                                                If X1_Protivnik = X1_Protivnik9 Then
                                                                    Igrok_Razmen = X1_Protivnik13
                                                                    flag3 = 1
                                                                End If
                                                            End If
                                                            If flag3 = 1 Then
                                                                If f2.fAdvantage_loss(Igrok_Razmen) = False Then
                                                                    ' fCheck_2F6 decides whether the stored value is the
                                                                    ' 24-row key or the key shared by the 15-row and
                                                                    ' 20-row.
                                                                    If f2.fCheck_2F6(X1_Igrok2H, Pr_Min_Igrok) Then
                                                                        vPozicIgrok = X1_Protivnik
                                                                    Else
                                                                        vPozicIgrok = Pr_Min_Igrok
                                                                    End If
                                                                    vFlag3 = 1
                                                                    ' The first match ends the whole search, so later
                                                                    ' rows are never examined.
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
1:                                              Next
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
        ' Mirrors the n = 2 branch over vPozicProtivnik15, 20, 27 and 24, using
        ' fAdvantage_prize_4Z where that branch uses fAdvantage_loss. The result still lands in
        ' vPozicIgrok.
        If n = 1 Then

            For i = 0 To vNumPozicProtivnik15 - 1

                X1_Protivnik = vPozicProtivnik15(i, 0)
                X1_Protivnik15 = vPozicProtivnik15(i, 1)
                X1_Protivnik13 = vPozicProtivnik15(i, 2)
                X1_Protivnik9 = vPozicProtivnik15(i, 6)
                X1_Protivnik7 = vPozicProtivnik15(i, 7)
                X1_Protivnik4 = vPozicProtivnik15(i, 3)
                If f2.fAdvantage_prize_4Z(X1_Protivnik9) = False And f2.fAdvantage_prize_4Z(X1_Protivnik7) = False Then
                    For j = 0 To vNumPozicProtivnik20 - 1

                        X1_Igrok = vPozicProtivnik20(j, 0)
                        If X1_Igrok = X1_Protivnik Then
                            Pr_Min_Igrok = vPozicProtivnik20(j, 0)
                            Pr_Min_Protivnik = vPozicProtivnik20(j, 1)
                            ' Here the 20-row passes when fAdvantage_prize on its column 1 returns
                            ' False, the opposite polarity of the fNotToLoseAdvantage test in the
                            ' n = 2 branch.
                            If f2.fAdvantage_prize(Pr_Min_Protivnik, -1, -1, 1) = False Then
                                For m = 0 To vNumPozicProtivnik27 - 1
                                    X1_Igrok = vPozicProtivnik27(m, 0)
                                    If X1_Igrok = X1_Protivnik15 Or X1_Igrok = X1_Protivnik13 Then
                                        X1_Igrok15 = vPozicProtivnik27(m, 0)
                                        X1_Igrok13 = vPozicProtivnik27(m, 1)
                                        X1_Igrok9 = vPozicProtivnik27(m, 2)
                                        X1_Igrok7 = vPozicProtivnik27(m, 3)
                                        X1_Igrok4 = vPozicProtivnik27(m, 4)
                                        flag2 = 0
                                        If flag2 = 0 Then
                                            If X1_Igrok = X1_Protivnik15 Then
                                                Protivnik_Razmen_Fixed = X1_Protivnik13
                                                flag2 = 1
                                            End If
                                        End If
                                        If flag2 = 0 Then
                                            If X1_Igrok = X1_Protivnik13 Then
                                                Protivnik_Razmen_Fixed = X1_Protivnik15
                                                flag2 = 1
                                            End If
                                        End If
                                        If flag2 = 1 Then
                                            If f2.fAdvantage_prize_4Z(Protivnik_Razmen_Fixed) = False Then
                                                For ij = 0 To vNumPozicProtivnik24 - 1
                                                    X1_Igrok = vPozicProtivnik24(ij, 0)
                                                    If X1_Igrok = X1_Igrok13 Or X1_Igrok = X1_Igrok9 Then
                                                        X1_Protivnik2H = vPozicProtivnik24(ij, 1)
                                                        X1_Protivnik2J = vPozicProtivnik24(ij, 4)
                                                        X1_Protivnik2N = vPozicProtivnik24(ij, 5)
                                                        X1_Protivnik2L = vPozicProtivnik24(ij, 2)
                                                        X1_Protivnik2D = vPozicProtivnik24(ij, 3)
                                                        X1_Protivnik2F6 = vPozicProtivnik24(ij, 0)
                                                        ' Same skip rule as in the n = 2 branch; GoTo 2
                                                        ' jumps to the Next of the 24-row loop.
                                                        If (X1_Protivnik2L = X1_Igrok7 And X1_Protivnik2D = X1_Igrok4) Or (X1_Protivnik2D = X1_Igrok7 And X1_Protivnik2L = X1_Igrok4) Then GoTo 2
                                                        ' Protivnik plays the role Igrok plays above: "0"
                                                        ' always lets the row through, "+" also requires
                                                        ' column 1 to differ from Protivnik_Razmen_Fixed,
                                                        ' and any other value blocks it.
                                                        If (Protivnik = "0" Or (Protivnik = "+" And Protivnik_Razmen_Fixed <> X1_Protivnik2H)) And f2.fAdvantage_prize_4Z(X1_Protivnik2H) = False And f2.fAdvantage_prize_4Z(X1_Protivnik2J) = False And f2.fAdvantage_prize_4Z(X1_Protivnik2N) = False Then
                                                            flag3 = 0
                                                            If flag3 = 0 Then
                                                                If X1_Igrok = X1_Igrok13 Then
                                                                    Protivnik_Razmen = X1_Igrok9
                                                                    flag3 = 1
                                                                End If
                                                            End If
                                                            If flag3 = 0 Then
                                                                If X1_Igrok = X1_Igrok9 Then
                                                                    Protivnik_Razmen = X1_Igrok13
                                                                    flag3 = 1
                                                                End If
                                                            End If
                                                            If flag3 = 1 Then
                                                                If f2.fAdvantage_prize_4Z(Protivnik_Razmen) = False Then
                                                                    ' As in the n = 2 branch, fCheck_2F6 chooses between
                                                                    ' the 24-row key and the key shared by the 15-row
                                                                    ' and 20-row.
                                                                    If f2.fCheck_2F6(X1_Protivnik2H, Pr_Min_Igrok) Then
                                                                        vPozicIgrok = X1_Igrok
                                                                    Else
                                                                        vPozicIgrok = Pr_Min_Igrok
                                                                    End If
                                                                    vFlag3 = 1
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                        End If
                                                    End If
2:                                              Next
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

End Class
