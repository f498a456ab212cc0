''' <summary>The shared helpers of myFunction and myFunction2 that take their input as arguments.</summary>
Public Class HelperTests
    <Fact>
    Public Sub AntiDiagonalStepsStayOnTheBoard()
        Dim f2 As New myFunction2
        ' Size 10: 14 is up and to the right of 23, one step of -9.
        Assert.False(f2.fZonaPole3(23, -9, 1, 10))
        Assert.False(f2.fZonaPole3(23, 9, 1, 10))
        ' From the right edge (29) the same step wraps round to 20, on the left edge.
        Assert.True(f2.fZonaPole3(29, -9, 1, 10))
        ' Size 15: from the left edge (30) a step of +14 wraps round to 44, on the right edge.
        Assert.True(f2.fZonaPole3(30, 14, 1, 15))
    End Sub

    <Fact>
    Public Sub BinaryOfMoreThan31DigitsIsConverted()
        Assert.Equal(System.Numerics.BigInteger.Pow(2, 40) + 5, New myFunction().fBinToDec("1" & New String("0"c, 37) & "101"))
    End Sub
End Class
