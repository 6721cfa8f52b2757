''' <summary>
''' xUnit tests pinning unit conversions among centimetres, inches and Taiwanese inches, and RoundA
''' rounding to a given number of decimals or to a whole number.
''' </summary>
Public Class UnitConversionTests

    <Fact>
    Public Sub ConvertsBetweenCentimetreInchAndTaiwaneseInch()
        ' The second argument is decimals kept, so 10 Taiwanese inches gives 30.303.
        Assert.Equal(30.303, 台寸轉公分(10, 3))
        Assert.Equal(3.937, 公分轉英吋(10, 3))
        Assert.Equal(3.3, 公分轉台寸(10, 2))
        Assert.Equal(11.931, 台寸轉英吋(10, 3))
        Assert.Equal(25.4, 英吋轉公分(10, 2))
        Assert.Equal(8.4, 英吋轉台寸(10, 1))
    End Sub

    <Fact>
    Public Sub RoundsToDecimalsOrToAWholeNumber()
        Assert.Equal(3.14, RoundA(3.14159, 2))
        Assert.Equal(3.142, RoundA(3.14159, 3))
        Assert.Equal(0, RoundA(0, 2))
        ' 到整數時只看小數第一位。
        Assert.Equal(3, RoundA(2.5, 0))
        Assert.Equal(2, RoundA(2.46, 0))
        ' Pos1 先逐位進位: 2.46 → 2.5 → 3。
        Assert.Equal(3, RoundA(2.46, 0, 1))
        ' A whole number is returned unchanged.
        Assert.Equal(7, RoundA(7, 0))
    End Sub

End Class
