''' <summary>
''' The opening book and the pattern pictures of My.Resources, each on a position where its reader
''' decides the engine's answer.
''' </summary>
Public Class PatternTests
    <Fact>
    Public Sub BookAnswersForTheSecondPlayer()
        Assert.Equal("=96", Play(Board(15, 7, 7, "+"), "0"c))
    End Sub

    <Fact>
    Public Sub ThreePicturesBuildAThree()
        ' fCombo34 matches _3_S1 on the "+" stone at 97.
        Assert.Equal("=82", Play(Board(15, 6, 7, "+", 8, 6, "+", 5, 8, "0", 8, 9, "0"), "+"c))
    End Sub

    <Fact>
    Public Sub TwoPicturesMakeACrossing()
        ' fCombo31 matches _2_S1 on the pair 155, 156 of "0".
        Assert.Equal("=172", Play(Board(15, 8, 6, "+", 10, 0, "+", 7, 0, "+", 7, 1, "+", 6, 10, "+",
                                          10, 5, "0", 10, 6, "0", 12, 7, "0", 5, 3, "0"), "0"c))
    End Sub

    <Fact>
    Public Sub PicturesRecordCrossingTwos()
        ' fFShablons1 records 176 from the S pictures.
        Assert.Equal("=130", Play(Board(15, 5, 7, "+", 5, 6, "+", 4, 4, "+", 4, 7, "+", 10, 5, "+",
                                          4, 8, "0", 10, 10, "0", 6, 7, "0", 9, 10, "0"), "0"c))
    End Sub
End Class
