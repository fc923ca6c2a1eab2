Public Class SmokeTests
    <Fact>
    Sub Constructs()
        Dim c As New InteropListView.InteropListView()
        c.AddItem(New String() {"0001", "a", "b"})
        c.AddItem(New String() {"0002", "c", "d"})
        c.SelectAll()
        Assert.Equal(2, c.SelectedIndexCount)
    End Sub
End Class
