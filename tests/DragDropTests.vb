''' <summary>
''' Drives drag and drop from the second list onto the first by calling the first list's protected
''' handlers with a ListViewItem array payload. Only that payload is accepted on enter. A drop lands
''' at the insertion mark, after the marked row when AppearsAfterItem is set, copies the rows into
''' the buffer, renumbers the first list and leaves the second list's rows in place. Without a mark
''' a drop adds nothing, and a list re-sorted through its header still inserts at the mark.
''' </summary>
Public Class DragDropTests

    Private Function Drop(ByVal items() As ListViewItem) As DragEventArgs
        Return New DragEventArgs(New DataObject("System.Windows.Forms.ListViewItem()", items), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)
    End Function

    <Fact>
    Sub RowsDraggedFromLv2LandAtTheInsertionMarkThenRenumber()
        Using c = NewControl(4)
            c.AddItem2(Row(1, "a"))
            c.AddItem2(Row(2, "b"))
            Dim dragged As ListViewItem() = c.lv2.Items.Cast(Of ListViewItem)().ToArray()
            Dim enter As DragEventArgs = Drop(dragged)
            Raise(c.lv, "OnDragEnter", enter)
            Assert.Equal(DragDropEffects.Move, enter.Effect)
            Dim other As New DragEventArgs(New DataObject("Text", "x"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
            Raise(c.lv, "OnDragEnter", other)
            Assert.Equal(DragDropEffects.None, other.Effect)

            Dim dropIndex As Integer = -1
            Dim rowsAtEvent As String() = Nothing
            AddHandler c.DragDropEvent, Sub(index)
                                            dropIndex = index
                                            rowsAtEvent = Texts(c.lv, 1)
                                        End Sub
            ' A mark on row index 1 with AppearsAfterItem set puts the rows at index 2, the value
            ' DragDropEvent reports.
            c.lv.InsertionMark.Index = 1
            c.lv.InsertionMark.AppearsAfterItem = True
            Raise(c.lv, "OnDragDrop", Drop(dragged))
            Assert.Equal(2, dropIndex)
            ' DragDropEvent is raised only after the rows are already inserted.
            Assert.Equal({"text 1", "text 2", "a", "b", "text 3", "text 4"}, rowsAtEvent)
            Assert.Equal({"a", "b"}, Texts(c.lvBuffer, 1))
            Assert.Equal({"0001", "0002", "0003", "0004", "0005", "0006"}, Texts(c.lv))
            Assert.Equal(rowsAtEvent, Texts(c.lv, 1))
            Assert.Equal(2, c.lv2.Items.Count)

            c.lv.InsertionMark.Index = -1
            Raise(c.lv, "OnDragDrop", Drop(dragged))
            Assert.Equal(6, c.ListCount)

            ' Sorted by number ascending again through the header, a drop still keeps its place.
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(0))
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(0))
            ' A mark on index 5 without AppearsAfterItem inserts ahead of "text 4", the sixth row.
            c.lv.InsertionMark.Index = 5
            c.lv.InsertionMark.AppearsAfterItem = False
            Raise(c.lv, "OnDragDrop", Drop(dragged))
            Assert.Equal({"text 1", "text 2", "a", "b", "text 3", "a", "b", "text 4"}, Texts(c.lv, 1))
        End Using
    End Sub

End Class
