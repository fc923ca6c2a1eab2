''' <summary>
''' Checks that view, column, splitter, font and tile settings made on the control reach lv2 as well
''' as lv. It also checks that a mouse wheel over lv scrolls lv2 to the same top row only while
''' syncing is on. Switching to Tile turns SyncEnabled off and switching back to Details turns it
''' on, so the wheel test sets Details before scrolling.
''' </summary>
Public Class LayoutTests

    <Fact>
    Sub ViewColumnsAndSplitterApplyToBothLists()
        Using c = NewControl(2)
            c.View = ViewType.Tile
            Assert.Equal(System.Windows.Forms.View.Tile, c.lv2.View)
            Assert.False(c.SyncEnabled)
            c.View = ViewType.Details
            Assert.Equal(ViewType.Details, c.View)
            Assert.True(c.SyncEnabled)
            ' Width and display position are set by column index and copied to the same column of
            ' lv2.
            c.ColumnWidth(1) = 123
            Assert.Equal(123, c.ColumnWidth(1))
            Assert.Equal(123, c.lv2.Columns(1).Width)
            c.ColumnPosition(2) = 0
            Assert.Equal(0, c.ColumnPosition(2))
            Assert.Equal(0, c.lv2.Columns(2).DisplayIndex)
            c.SplitterOrientation = 1
            Assert.Equal(1, c.SplitterOrientation)
            Assert.Equal(Orientation.Vertical, c.SplitContainer1.Orientation)
        End Using
    End Sub

    ''' <summary>
    ''' Tile height is one measured text line times TileItemHeight.
    ''' </summary>
    <Fact>
    Sub FontSizeAndTileItemHeightSetTheTileHeight()
        Using c = NewControl(2)
            c.AddItem2(Row(1))
            c.TileItemHeight = 3
            Dim threeLines As Integer = c.GetTileHeight()
            c.TileItemHeight = 6
            ' Going from 3 to 6 lines doubles the height, because the measured line height stays
            ' fixed while the font does.
            Assert.Equal(2 * threeLines, c.GetTileHeight())
            Assert.Equal(c.GetTileHeight(), c.lv2.TileSize.Height)
            c.FontSize = 20
            For Each font As Font In {c.lv.Font, c.lv2.Font, c.lv.Items(0).Font, c.lv2.Items(0).Font}
                Assert.Equal(20.0F, font.Size)
            Next
            ' A 20-point font makes each measured line taller, so six lines now exceed the earlier
            ' six-line height.
            Assert.True(c.GetTileHeight() > 2 * threeLines)
        End Using
    End Sub

    <Fact>
    Sub WheelOnLvMovesLv2ToTheSameTopRowOnlyWithSyncOn()
        Using c = NewControl(100), form As Form = ShowOnForm(c)
            For i As Integer = 1 To 100
                c.AddItem2(Row(i))
            Next
            c.View = ViewType.Details
            c.SetPanel2Collapsed(False)
            ' DoEvents lets the view change and panel layout run before any message is sent.
            Application.DoEvents()
            ' &H20A is WM_MOUSEWHEEL, and wParam carries a delta of -120, one notch down, in its
            ' high word.
            Dim wheelDown As New IntPtr(-120 << 16)
            Dim point As Point = c.lv.PointToScreen(New Point(20, 40))
            ' The point is in screen coordinates, packed with Y in the high word and X in the low
            ' word.
            Dim lParam As New IntPtr((point.Y << 16) Or point.X)
            SendWndProc(c.lv, &H20A, wheelDown, lParam)
            Assert.NotEqual(0, c.lv.TopItem.Index)
            Assert.Equal(c.lv.TopItem.Index, c.lv2.TopItem.Index)
            c.SyncEnabled = False
            SendWndProc(c.lv, &H20A, wheelDown, lParam)
            Assert.NotEqual(c.lv.TopItem.Index, c.lv2.TopItem.Index)
            ' Past the end of a shorter lv2, lv2 stays at its last row.
            c.SyncEnabled = True
            c.Clear2()
            c.AddItem2(Row(1))
            ' With one row in lv2, following lv's later top row leaves lv2 at index 0.
            SendWndProc(c.lv, &H20A, wheelDown, lParam)
            Assert.Equal(0, c.lv2.TopItem.Index)
        End Using
    End Sub

End Class
