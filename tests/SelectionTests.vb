''' <summary>
''' Checks that selections on lv read back as row indexes, as a count label and as subtitle numbers
''' taken from row text. It also checks that select-all and select-none reach each list on its own.
''' </summary>
Public Class SelectionTests

    <Fact>
    Sub SelectionReadsBackAsIndexesAndSubtitleNumbers()
        Using c = NewControl(4)
            Assert.Equal(-1, c.SelectedIndex)
            Assert.Empty(c.SelectedIndexes)
            c.SelectItem(3)
            Assert.Equal("1 subtitle selected", c.labelSubsSelected.Text)
            ' Renumbering row 1 to "0007" makes the text-based result differ from the row indexes.
            c.SetItemText(1, 0, "0007")
            c.SelectItem(1)
            Assert.Equal("2 subtitles selected", c.labelSubsSelected.Text)
            Assert.Equal(2, c.SelectedIndexCount)
            Assert.Equal(1, c.SelectedIndex)
            Assert.Equal({1, 3}, c.SelectedIndexes)
            ' From the row text, zero-based and sorted: "0007" and "0004".
            Assert.Equal({3, 6}, c.SelectedIndexesFromText)
        End Using
    End Sub

    <Fact>
    Sub SelectAllAndSelectNoneReachBothListsThroughSendMessage()
        Using c = NewControl(3)
            ' lv holds three rows and lv2 two, so each call's result shows which list it reached.
            c.AddItem2(Row(1))
            c.AddItem2(Row(2))
            c.SelectAll()
            Assert.Equal({0, 1, 2}, SelectedRows(c.lv))
            c.SelectNone()
            Assert.Empty(SelectedRows(c.lv))
            c.SelectAll2()
            Assert.Equal({0, 1}, SelectedRows(c.lv2))
            c.SelectNone2()
            Assert.Empty(SelectedRows(c.lv2))
            c.SelectItem(0)
            ' Selecting row 2 natively adds to the selection instead of replacing row 0.
            c.SelectItemNative(2)
            Assert.Equal({0, 2}, SelectedRows(c.lv))
        End Using
    End Sub

End Class
