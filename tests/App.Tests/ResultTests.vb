Public Class ResultTests
    Private Shared Function Results(act As Action(Of appron.resultfrm), ParamArray answers() As Action(Of Form)) As String
        Dim first As Action(Of Form) = Sub(f) f.BeginInvoke(Sub()
                                                                 act(f)
                                                                 CType(f, appron.resultfrm).PrintMenuFileCancel.PerformClick()
                                                             End Sub)
        Return UIDialog(Sub() MainForm().CalAllToolStripMenuItem.PerformClick(), {first}.Concat(answers).ToArray())
    End Function
    Private Shared Function Dump(r As appron.resultfrm) As String
        Dim s As String = ""
        For i = 0 To r.TotaldGrid.RowCount - 1
            For j = 0 To Math.Min(6, r.TotaldGrid.ColumnCount - 1)
                s &= r.TotaldGrid(j, i).Value & "|"
            Next
            s &= r.TotaldGrid.Rows(i).Cells.Count & vbLf
        Next
        Return s
    End Function
    <Fact>
    Public Sub ProbeR()
        Dim child = NewWindow()
        UI(Sub()
               Dim g As DataGridView = child.MenuTab.SelectedTab.Controls(0)
               g.CurrentCell = g(0, 1) : g.CurrentCell.Value = "01001"
               g.CurrentCell = g(0, 2) : g.CurrentCell.Value = "05002"
           End Sub)
        Dim s As String = ""
        Results(Sub(r)
                    s = Dump(r)
                    Dim b As New Drawing.Bitmap(r.Width, r.Height)
                    r.DrawToBitmap(b, New Drawing.Rectangle(0, 0, r.Width, r.Height)) : b.Save("/tmp/r10/a.png")
                    r.TotaldGrid(2, 2).Value = "abc献立"
                    r.TotaldGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                    r.TotaldGrid.Rows(4).Height = 40
                    r.TotaldGrid(2, 5).Style.Font = New Drawing.Font("Noto Sans CJK JP", 9)
                    r.TotaldGrid(2, 6).Style.Font = New Drawing.Font("Meiryo UI", 7)
                    r.TotaldGrid(2, 3).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    r.TotaldGrid(3, 3).Value = "献立x"
                    r.TotaldGrid.CurrentCell = r.TotaldGrid(1, 1)
                    For k = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(50) : Next
                    Diagnostics.Process.Start("import", "-window root /tmp/r10/b.png").WaitForExit()
                End Sub)
        IO.File.WriteAllText("/tmp/r10/probe.txt", s)
    End Sub
End Class
