''' <summary>One test a job of the engine, each through the exchange file as the host uses it.</summary>
Public Class JobTests
    <Fact>
    Public Sub CompletesOwnOpenFour()
        Dim vAnswer As String = Play(Board(15, 7, 5, "+", 7, 6, "+", 7, 7, "+", 7, 8, "+", 6, 6, "0", 8, 8, "0", 9, 9, "0"), "+"c)
        ' Row 7 holds "+" in columns 5 to 8, so with index = row * 15 + column the four is
        ' completed at either end: 109 (column 4) or 114 (column 9).
        Assert.Contains(vAnswer, {"=" & (7 * 15 + 4), "=" & (7 * 15 + 9)})
    End Sub

    <Fact>
    Public Sub BlocksFourWithOneOpenEnd()
        Dim vAnswer As String = Play(Board(15, 3, 2, "0", 3, 3, "+", 3, 4, "+", 3, 5, "+", 3, 6, "+", 9, 9, "0", 10, 2, "0"), "0"c)
        ' The "0" at column 2 closes the left end, so only 52 (row 3, column 7) stops the five.
        Assert.Equal("=" & (3 * 15 + 7), vAnswer)
    End Sub

    <Fact>
    Public Sub RightEdgeMarkShrinksTheBoard()
        ' Each row keeps its first 10 cells and then gets the "_" mark, and only 10 rows are sent,
        ' so the answer is read as an index on a 10 x 10 board.
        Dim vRows() As String = Board(12, 4, 4, "+", 4, 5, "0")
        For i As Integer = 0 To 9
            vRows(i) = vRows(i).Substring(0, 10) & "_."
        Next
        Dim vAnswer As String = Play(vRows.Take(10).ToArray(), "0"c)
        Dim vCell As Integer = CInt(vAnswer.Substring(1))
        Assert.InRange(vCell, 0, 99)
        Assert.Equal("."c, vRows(vCell \ 10)(vCell Mod 10))
    End Sub

    <Fact>
    Public Sub OpensWithTheBookMove()
        ' 112 = 7 * 15 + 7 is the centre of the empty board.
        Assert.Equal("=112", Play(Board(15), "+"c))
    End Sub

    <Fact>
    Public Sub BlankRowLeavesTheFileAlone()
        Dim vRows() As String = Board(15, 7, 7, "+")
        vRows(5) = ""
        ' Play trims what it reads back, so the unchanged file appears without its final line
        ' feed.
        Assert.Equal(String.Join(vbLf, vRows) & vbLf & " 0", Play(vRows, "0"c))
    End Sub
End Class
