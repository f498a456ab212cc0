''' <summary>
''' The combination checks of myShablons_1 that myPriv3 and myPriv4 read: 4-3, 3-3, the cells that
''' break a 3-3, 3-2-2, 4-4, and the winning cells they list in table 35.
''' </summary>
Public Class CombinationTests
    <Fact>
    Public Sub FourThreeIsPlayedAndBlocked()
        ' 112 makes a four on row 7 and an open three on column 7 for "+".
        Dim vRows() As String = Board(15, 0, 0, "0", 0, 14, "0", 14, 14, "0", 7, 3, "0",
                                      5, 7, "+", 6, 7, "+", 7, 4, "+", 7, 5, "+", 7, 6, "+")
        Assert.Equal("=112", Play(vRows, "+"c))
        Assert.Equal("=112", Play(vRows, "0"c))
    End Sub

    <Fact>
    Public Sub ZeroTakesItsDoubleThree()
        ' 112 makes two open threes for "0", which "0" may take.
        Assert.Equal("=112", Play(Board(15, 7, 5, "0", 7, 6, "0", 5, 7, "0", 6, 7, "0",
                                          2, 2, "+", 2, 12, "+", 12, 2, "+", 12, 12, "+", 10, 7, "+"), "0"c))
    End Sub

    <Fact>
    Public Sub FourBreaksTheDoubleThreeOfPlus()
        ' 174 makes a four of "0" whose forced answer 175 also closes the threes that "+" would
        ' cross at 144.
        Assert.Equal("=174", Play({
            "0.............0",
            "...............",
            "...............",
            "...............",
            "...............",
            ".......0+......",
            ".......+.......",
            ".......+.+.....",
            "...............",
            "...............",
            "........0+++...",
            ".....+000...+..",
            "............+..",
            "0...........0..",
            "..............."}, "0"c))
    End Sub

    <Fact>
    Public Sub ThreeWithTwoClosedThrees()
        Assert.Equal("=112", Play(Board(15, 0, 0, "0", 0, 14, "0", 14, 0, "0", 10, 7, "0", 10, 10, "0",
                                          7, 5, "+", 7, 6, "+", 8, 7, "+", 8, 8, "+", 9, 7, "+", 9, 9, "+"), "+"c))
    End Sub

    <Fact>
    Public Sub ZeroTakesItsDoubleFour()
        Assert.Equal("=112", Play(Board(15, 4, 7, "0", 5, 7, "0", 6, 7, "0", 7, 4, "0", 7, 5, "0", 7, 6, "0",
                                          3, 7, "+", 7, 3, "+", 0, 0, "+", 0, 14, "+", 14, 0, "+", 14, 14, "+"), "0"c))
    End Sub

    <Fact>
    Public Sub OwnFourThreeGoesBeforeBlockingAThree()
        ' "0" has an open three on row 7, "+" wins first at 205 with a four and an open three.
        Assert.Equal("=205", Play(Board(15, 10, 10, "+", 11, 10, "+", 12, 10, "+", 13, 8, "+", 13, 9, "+", 2, 2, "+", 3, 12, "+",
                                          7, 5, "0", 7, 6, "0", 7, 7, "0", 9, 10, "0", 0, 0, "0", 1, 7, "0", 4, 4, "0"), "+"c))
    End Sub
End Class
