''' <summary>
''' Checks column-click sorting on lv: order alternates per column and starts descending, numbers
''' compare as numbers except in column 6, and the header sort arrow follows the clicked column.
''' Clicks are raised through lv's protected OnColumnClick. In the sequence tested, the
''' SortOrderChanged argument is True exactly after the clicks that leave column 0 ascending.
''' </summary>
Public Class SortingTests

    ''' <summary>
    ''' Every column starts Ascending, as the list does by number, so the first click gives
    ''' Descending and the clicks after it step Ascending, Descending, Ascending.
    ''' </summary>
    <Fact>
    Sub ColumnClicksStepBetweenDescendingAndAscending()
        Using c = NewControl()
            ' The rows are added out of order, so each sort visibly moves them.
            For Each number As Integer In {9, 10, 1}
                c.AddItem(Row(number))
            Next
            Dim events As New List(Of Boolean)
            AddHandler c.SortOrderChanged, Sub(weCanPaste) events.Add(weCanPaste)
            Dim ascending As String() = {"0001", "0009", "0010"}
            Dim descending As String() = {"0010", "0009", "0001"}
            For Each expected As String() In {descending, ascending, descending, ascending}
                Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal(expected, Texts(c.lv))
            Next
            Assert.True(c.SortedByNumberAscending)
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(1))
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(1))
            ' Column 0's four clicks give False, True, False, True, while both clicks on column 1
            ' give False, even the one that sorts ascending.
            Assert.Equal({False, True, False, True, False, False}, events)
            Assert.False(c.SortedByNumberAscending)
        End Using
    End Sub

    ''' <summary>
    ''' Numbers compare as numbers, but column 6 (Row) always as text. A first click sorts
    ''' descending.
    ''' </summary>
    <Fact>
    Sub NumbersCompareAsNumbersExceptInColumnSix()
        Using c = NewControl(3)
            ' Each row gets the same value in columns 4 and 6, so the two sorts differ only in how
            ' they compare.
            For Each cell In {New With {.Row = 0, .Value = "9"}, New With {.Row = 1, .Value = "100"}, New With {.Row = 2, .Value = "10"}}
                c.SetItemText(cell.Row, 4, cell.Value)
                c.SetItemText(cell.Row, 6, cell.Value)
            Next
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(4))
            Assert.Equal({"100", "10", "9"}, Texts(c.lv, 4))
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(6))
            ' As text, descending order goes character by character: "9" comes before anything
            ' starting with "1", and "100" before its prefix "10".
            Assert.Equal({"9", "100", "10"}, Texts(c.lv, 6))
        End Using
    End Sub

    <Fact>
    Sub ColumnClickMovesTheHeaderSortArrow()
        Using c = NewControl(2)
            ' A new control already shows the ascending arrow on column 0, matching its starting
            ' order.
            Assert.Equal(ListViewExtensions.HDITEM.Formatter.SortUp, SortArrow(c, 0))
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(2))
            Assert.Equal(ListViewExtensions.HDITEM.Formatter.SortDown, SortArrow(c, 2))
            ' Clicking another column clears the arrow on the old one.
            Assert.Equal(0, SortArrow(c, 0))
            Raise(c.lv, "OnColumnClick", New ColumnClickEventArgs(2))
            Assert.Equal(ListViewExtensions.HDITEM.Formatter.SortUp, SortArrow(c, 2))
        End Using
    End Sub

    Private Function SortArrow(ByVal c As InteropListView.InteropListView, ByVal column As Integer) As ListViewExtensions.HDITEM.Formatter
        ' The header is its own native window, and its handle is asked of the list by message.
        Dim header As IntPtr = ListViewExtensions.SendMessage(c.lv.Handle, ListViewExtensions.LVM_GETHEADER, IntPtr.Zero, IntPtr.Zero)
        Dim item As New ListViewExtensions.HDITEM With {.mask = ListViewExtensions.HDITEM.Masker.Format}
        ' HDM_GETITEM returns zero on failure, so the assert catches a column the header does not
        ' have.
        Assert.NotEqual(IntPtr.Zero, ListViewExtensions.SendMessage(header, ListViewExtensions.HDM_GETITEM, New IntPtr(column), item))
        ' Only the two sort bits are kept, so other format flags do not affect the comparison; 0
        ' means no arrow.
        Return item.fmt And (ListViewExtensions.HDITEM.Formatter.SortUp Or ListViewExtensions.HDITEM.Formatter.SortDown)
    End Function

End Class
