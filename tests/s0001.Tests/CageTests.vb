''' <summary>
''' Closed cages of "+" (myShablons_1_2): cells where "+" would make two threes or two fours are
''' marked on the board that the strategies get, so "+" keeps off them.
''' </summary>
Public Class CageTests
    <Fact>
    Public Sub BothSidesLeaveTheDoubleFourOfPlus()
        ' 162 would make two fours for "+", 112 and 127 two threes.
        Dim vRows() As String = {
            "00...........0.",
            "..............0",
            "..............0",
            "...............",
            "...............",
            ".......+.......",
            ".......+.......",
            ".....++........",
            "............0..",
            "...............",
            "........0+++...",
            "............+..",
            "............+..",
            "............+..",
            ".............00"}
        Assert.Equal("=175", Play(vRows, "+"c))
        Assert.Equal("=175", Play(vRows, "0"c))
    End Sub
End Class
