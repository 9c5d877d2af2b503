''' <summary>Rounding and tax (COM07).</summary>
Public Class Com07Tests
    <Fact>
    Public Sub RoundDecimal_RoundsByKind()
        ' Down cuts 1.239 to 1.23, and Up lifts 1.231 to 1.24. UpDown sends both +1.235 and -1.235
        ' away from zero, which shows the sign is kept.
        Assert.Equal(1.23D, CDec(COM07_RoundDecimal(1.239D, 2, Com07_RoundKbn.Down)))
        Assert.Equal(1.24D, CDec(COM07_RoundDecimal(1.231D, 2, Com07_RoundKbn.Up)))
        Assert.Equal(1.24D, CDec(COM07_RoundDecimal(1.235D, 2, Com07_RoundKbn.UpDown)))
        Assert.Equal(-1.24D, CDec(COM07_RoundDecimal(-1.235D, 2, Com07_RoundKbn.UpDown)))
    End Sub

    <Fact>
    Public Sub MarumeEx_HalfEvenLooksPastTheFive()
        ' At an exact half the result goes to the even neighbour (2.5 to 2, 3.5 to 4, 1.25 to
        ' 1.2), but any digit past the five, as in 2.51, rounds up.
        Assert.Equal(2D, CDec(COM07_MarumeEx(2.5D, 0)))
        Assert.Equal(4D, CDec(COM07_MarumeEx(3.5D, 0)))
        Assert.Equal(3D, CDec(COM07_MarumeEx(2.51D, 0)))
        Assert.Equal(1.2D, CDec(COM07_MarumeEx(1.25D, 1)))
    End Sub

    <Fact>
    Public Sub MarumeEx_SignificantDigitsKeepTheSign()
        ' With True, the digit count means significant figures rather than decimals: 12.345 kept
        ' to three figures is 12.3, and -0.001234 kept to two is -0.0012.
        Assert.Equal(12.3D, CDec(COM07_MarumeEx(12.345D, 3, True)))
        Assert.Equal(-12.3D, CDec(COM07_MarumeEx(-12.345D, 3, True)))
        Assert.Equal(-0.0012D, CDec(COM07_MarumeEx(-0.001234D, 2, True)))
    End Sub

    <Fact>
    Public Sub CalcZeiOff_SplitsInclusiveAndExclusiveTax()
        Dim net As Decimal, tax As Decimal
        ' Inclusive tax (Uti) splits 1100 at 10 percent into 1000 net and 100 tax. Exclusive tax
        ' (Soto) keeps 1005 as the net and rounds its 100.5 tax half up to 101.
        COM07_CalcZeiOff(1100D, 10D, Com07_Zeikbn.Uti, Com07_RoundKbn.Down, net, tax)
        Assert.Equal(1000D, net) : Assert.Equal(100D, tax)
        COM07_CalcZeiOff(1005D, 10D, Com07_Zeikbn.Soto, Com07_RoundKbn.UpDown, net, tax)
        Assert.Equal(1005D, net) : Assert.Equal(101D, tax)
    End Sub
End Class
