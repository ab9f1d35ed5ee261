''' <summary>
''' Checks the text helpers: Trim rounds a number's text to fit a given length, DelSpace strips
''' spaces outside quotes, and GetBefore and GetFollow split text at the first mark.
''' </summary>
Public Class CmmonModuleTests
    <Fact>
    Public Sub TrimRoundsToTheGivenLength()
        Assert.Equal("12", CmmonModule.Trim("12", 16))
        Assert.Equal("0.33333333333333", CmmonModule.Trim("0.333333333333333", 16))
        Assert.Equal("0.66666666666667", CmmonModule.Trim("0.666666666666667", 16))
        Assert.Equal("-0.4576575543603", CmmonModule.Trim("-0.457657554360286", 16))
        ' In exponent form the mantissa is rounded so that the whole text, exponent included, fits
        ' in 16 characters.
        Assert.Equal("3.3333333333E+19", CmmonModule.Trim("3.33333333333333E+19", 16))
        Assert.Equal("1E+20", CmmonModule.Trim("1E+20", 16))
        Assert.Equal("0.10000000000000", CmmonModule.Trim("0.0999999999999999", 16))
        Assert.Equal("-12345678901235", CmmonModule.Trim("-12345678901234.9", 16))
    End Sub

    <Fact>
    Public Sub DelSpaceDropsSpacesOutsideQuotes()
        ' Both the ASCII space and the full-width space are dropped, and the quote marks go while
        ' the space inside them stays.
        Assert.Equal("1+2*a b", DelSpace("1 + 2　* ""a b"""))
        Assert.Equal("", DelSpace(""))
    End Sub

    <Fact>
    Public Sub GetBeforeAndGetFollowSplitAtTheFirstMark()
        Assert.Equal("1", GetBefore("1.0.0", "."c))
        Assert.Equal("10", GetBefore("10", "."c))
        Assert.Equal("", GetBefore("", "."c))
        Assert.Equal("0.0", GetFollow("1.0.0", "."c))
        Assert.Equal("", GetFollow("10", "."c))
        Assert.Equal("", GetFollow("", "."c))
    End Sub
End Class
