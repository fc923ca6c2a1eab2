''' <summary>
''' Checks the copy buffer that backs cut, copy, delete and paste. Copy reads the first list's
''' selection first, falls back to the second list's, and with nothing selected leaves the buffer as
''' it was. Cut and delete remove rows and renumber the first column as four-digit numbers. Paste
''' inserts the buffer in its order at a row or at the end, even after the list was sorted through
''' its header.
''' </summary>
Public Class BufferTests

    Private Function Line(ByVal row() As String) As String
        ' Buffer entries are compared as the first twelve values of a row joined by "||".
        Return String.Join("||", row.Take(12))
    End Function

    <Fact>
    Sub CopyTakesLvSelectionBeforeLv2AndKeepsTheBufferWithoutSelection()
        Using c = NewControl(3)
            c.AddItem2(Row(1, "other"))
            c.SelectAll2()
            ' Both lists have a selection here, and the first list's row 3 is what gets copied.
            c.SelectItem(2)
            c.CopySelection()
            Assert.Equal(Line(Row(3)), c.GetItemFromBuffer(0))
            c.SelectNone()
            c.CopySelection()
            Assert.Equal(Line(Row(1, "other")), c.GetItemFromBuffer(0))
            c.SelectNone2()
            c.CopySelection()
            Assert.Equal(1, c.BufferListCount)
            Assert.Equal(Line(Row(1, "other")), c.GetItemFromBuffer(0))
            ' An index past the buffer's end gives an empty string, not an error.
            Assert.Equal("", c.GetItemFromBuffer(1))
            c.ClearBuffer()
            Assert.False(c.BufferCanPaste)
        End Using
    End Sub

    <Fact>
    Sub CutAndDeleteRemoveTheSelectionAndRenumber()
        Using c = NewControl(5)
            c.SelectItem(1)
            c.SelectItem(2)
            c.CutSelection()
            ' Cutting rows 2 and 3 leaves texts 1, 4 and 5 renumbered 0001 to 0003, while the
            ' buffer keeps the cut rows' old numbers.
            Assert.Equal({"text 1", "text 4", "text 5"}, Texts(c.lv, 1))
            Assert.Equal({"0001", "0002", "0003"}, Texts(c.lv))
            Assert.Equal({"0002", "0003"}, Texts(c.lvBuffer))
            c.SelectItem(0)
            c.DeleteSelection()
            Assert.Equal({"text 4", "text 5"}, Texts(c.lv, 1))
            Assert.Equal({"0001", "0002"}, Texts(c.lv))
            ' After a delete the buffer offers nothing to paste.
            Assert.False(c.BufferCanPaste)
        End Using
    End Sub

    <Fact>
    Sub PasteInsertsTheBufferInItsOrderAtTheInsertionPoint()
        Using c = NewControl(5)
            c.SetItemText(4, 15, "RTL")
            ' With the buffer still empty, paste adds no row.
            c.PasteSelection(0)
            Assert.Equal(5, c.ListCount)
            c.SelectItem(1)
            c.SelectItem(2)
            c.CutSelection()
            c.PasteSelection(1)
            Assert.Equal(1, c.PreopInsertionPoint)
            Assert.Equal(5, c.ListCount)
            Assert.Equal({"text 1", "text 2", "text 3", "text 4", "text 5"}, Texts(c.lv, 1))
            Assert.Equal(c.lv.Items(2).Bounds.Y, c.lv.Items(2).SubItems(1).Bounds.Y)
            ' The buffer was selected through SendMessage before the paste.
            Assert.Equal({0, 1}, SelectedRows(c.lvBuffer))
            c.PasteSelectionAtEOF()
            Assert.Equal(7, c.ListCount)
            Assert.Equal({"0001", "0002", "0003", "0004", "0005", "0006", "0007"}, Texts(c.lv))
            ' Appending renumbers the whole list, so the two pasted copies become 0006 and 0007.
            Assert.Equal({"text 1", "text 2", "text 3", "text 4", "text 5", "text 2", "text 3"}, Texts(c.lv, 1))
            ' Sorted by number ascending again through the header, the rows are still appended.
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(0))
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(0))
            c.PasteSelectionAtEOF()
            Assert.Equal({"text 2", "text 3", "text 2", "text 3"}, Texts(c.lv, 1).Skip(5))
        End Using
    End Sub

    <Fact>
    Sub RenumberWritesFourDigitsAndWidensPastNineThousandNineHundredNinetyNine()
        Using c = NewControl()
            c.BeginUpdate()
            For i As Integer = 1 To 10000
                ' i = 1 adds Row(10000) and i = 10000 adds Row(1), so the list starts in
                ' descending order.
                c.AddItem(Row(10001 - i))
            Next
            c.EndUpdate()
            ' Shown by number descending, the rows are put back in number order first.
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(0))
            c.RenumberSubtitles()
            Assert.Equal("0001", c.GetItemText(0, 0))
            Assert.Equal("text 1", c.GetItemText(0, 1))
            Assert.Equal("9999", c.GetItemText(9998, 0))
            ' The 10000th row outgrows four digits and is written with five.
            Assert.Equal("10000", c.GetItemText(9999, 0))
        End Using
    End Sub

End Class
