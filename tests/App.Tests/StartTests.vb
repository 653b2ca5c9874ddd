''' <summary>
''' Checks that startup opens a window with five menu tabs and that food lookups return the expected
''' values.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartLoadsTablesAndOpensFirstMenuWindowWithFiveCards()
        MainForm()
        Assert.Equal("無題1.amn 献立01:食品番号,【 合計 】 献立02:食品番号,【 合計 】 献立03:食品番号,【 合計 】 献立04:食品番号,【 合計 】 献立05:食品番号,【 合計 】", StartWindow)
        Assert.Equal("こめ　生 2191", UI(Function() appron.NumtoName(1) & " " & appron.IDtoNum("18022")))
    End Sub
End Class
