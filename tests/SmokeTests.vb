Public Class SmokeTests
    Function Dump(c As InteropListView.InteropListView) As String
        Dim s = ""
        For i = 0 To c.lv.Items.Count - 1
            s &= c.lv.Items(i).Text & "/" & c.lv.Items(i).SubItems.Count & "/" & c.lv.Items(i).SubItems(1).Text & "/" & c.lv.Items(i).Selected & "; "
        Next
        Return s
    End Function
    <Fact>
    Sub Constructs()
        Dim c As New InteropListView.InteropListView()
        For i = 1 To 6
            c.AddItem(New String() {Format(i, "0000"), "t" & i, "b", "C", "0", "1", "22", "", "0", "7", "0", "x", "1", "0", "0", "LTR"})
        Next
        c.SelectItem(1)
        c.CopySelection()
        c.SelectNone()
        Console.WriteLine(Dump(c))
        c.PasteSelection(4)
        Console.WriteLine(Dump(c))
        c.RenumberSubtitles()
        Console.WriteLine(Dump(c))
    End Sub
End Class
