''' <summary>
''' Checks Compare and ClearColoring. With an empty second list Compare returns Nothing and leaves
''' totalDiffs unchanged; once the second list's row 2 differs in columns 1 and 2, the count is 2
''' and those cells turn red on both lists, while the number column and equal rows do not.
''' ClearColoring resets only the first list, to black on white.
''' </summary>
Public Class CompareTests

    <Fact>
    Sub CompareMarksDifferingCellsOnBothListsAndClearColoringResetsLv()
        Using c = NewControl(3)
            Dim totalDiffs As Integer = -1
            Assert.Null(c.Compare(totalDiffs))
            Assert.Equal(-1, totalDiffs)
            Dim changed As String() = Row(2, "changed")
            changed(2) = "other cues"
            c.AddItem2(Row(1))
            c.AddItem2(changed)
            c.AddItem2(Row(3))
            Assert.Equal({1, 1}, c.Compare(totalDiffs))
            Assert.Equal(2, totalDiffs)
            For Each list As ListView In {c.lv, c.lv2}
                Assert.Equal(Color.Red, list.Items(1).SubItems(1).BackColor)
                Assert.Equal(Color.Red, list.Items(1).SubItems(2).BackColor)
                Assert.NotEqual(Color.Red, list.Items(1).SubItems(0).BackColor)
                Assert.NotEqual(Color.Red, list.Items(0).SubItems(1).BackColor)
            Next
            c.ClearColoring()
            Assert.Equal(Color.White, c.lv.Items(1).SubItems(1).BackColor)
            Assert.Equal(Color.Black, c.lv.Items(1).SubItems(1).ForeColor)
            Assert.Equal(Color.Red, c.lv2.Items(1).SubItems(1).BackColor)
        End Using
    End Sub

End Class
