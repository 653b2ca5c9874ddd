Public Class StartTests
    <Fact>
    Public Sub StartLoadsTablesAndOpensFirstMenuWindowWithFiveCards()
        Dim names = UI(Function()
                           Dim child As appron.menufrm = MainForm().MdiChildren(0)
                           Dim cards As New List(Of String)
                           For Each page As TabPage In child.MenuTab.TabPages
                               Dim grid As DataGridView = page.Controls(0)
                               cards.Add(page.Text & ":" & grid.Columns(0).Name & "," & grid(1, 0).Value)
                           Next
                           Return child.Text & " " & String.Join(" ", cards)
                       End Function)
        Assert.Equal("無題1.amn 献立01:食品番号,【 合計 】 献立02:食品番号,【 合計 】 献立03:食品番号,【 合計 】 献立04:食品番号,【 合計 】 献立05:食品番号,【 合計 】", names)
        Assert.Equal(2191, UI(Function() appron.FoodID.Length))
    End Sub
End Class
