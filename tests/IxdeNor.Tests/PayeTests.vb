''' <summary>
''' PAYE by the bands of ModPayRoll (Tax1..Tax5 at 10% to 30%), less the personal relief.
''' </summary>
Public Class PayeTests

    <Fact>
    Public Sub PayBelowTheReliefPaysNoTax()
        Assert.Equal(0.0, ModConnect.CalculatePAYE(11180, 1280))
    End Sub

    <Fact>
    Public Sub PayInTheThirdBandIsTaxedBandByBand()
        ' 11180 at 10% + 10533.5 at 15% + 8286.5 at 20% = 4355.325, less relief 1280
        Assert.Equal(3075.325, ModConnect.CalculatePAYE(30000, 1280), 6)
    End Sub

    <Fact>
    Public Sub PayAboveTheFourthBandIsTaxedAtThirtyPercent()
        ' bands 1-4 = 11180*0.1 + 10533.5*(0.15+0.2+0.25) = 7438.1; the rest (57219.5) at 30%
        Assert.Equal(7438.1 + 57219.5 * 0.3 - 1280, ModConnect.CalculatePAYE(100000, 1280), 6)
    End Sub

End Class
