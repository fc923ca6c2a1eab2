''' <summary>
''' Checks that the fill and edit calls change lv in place and read back through the control's
''' getters. It also checks that a charset argument converts ANSI text before it lands in either
''' list.
''' </summary>
Public Class FillingTests

    <Fact>
    Sub AddInsertEditRemoveAndClearWorkOnLv()
        Using c = NewControl(3)
            ' Row 9 goes in at index 1, between the first two of the three rows; the last argument
            ' is the charset slot that the charset test fills with 204.
            c.InsertItem(Row(9), 1, -1)
            Assert.Equal({"0001", "0009", "0002", "0003"}, Texts(c.lv))
            c.SetItemText(1, 1, "edited")
            Assert.Equal("edited", c.GetItemText(1, 1))
            Assert.Equal(9, c.SubtitleNumberFromIndex(1))
            c.RemoveItem(0)
            Assert.Equal(3, c.ListCount)
            ' Removing index 0 shifts the inserted row up, so its number 9 is now read from index
            ' 0.
            Assert.Equal(9, c.SubtitleNumberFromIndex(0))
            c.AddItem2(Row(1))
            c.Clear()
            Assert.Equal(0, c.ListCount)
            ' Clear empties lv only, so the row that AddItem2 put in lv2 stays.
            Assert.Equal(1, c.lv2.Items.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Under the Latin-1 locale the ANSI page is 1252: "é" is byte 0xE9, which 1251 reads as "й".
    ''' </summary>
    <Fact>
    Sub CharsetReadsTheAnsiBytesInItsCodePage()
        Using c = NewControl()
            Assert.Equal("й", c.ConvertToUnicode("é", 204))
            ' With 999 the text comes back unchanged, while 204 gives the 1251 reading.
            Assert.Equal("é", c.ConvertToUnicode("é", 999))
            c.AddItem(New String() {"0001", "é", "é"}, 204)
            c.InsertItem(New String() {"0002", "é", "é"}, 0, 204)
            c.AddItem2(New String() {"0001", "é", "é"}, 204)
            Assert.Equal({"й", "й"}, Texts(c.lv, 1))
            Assert.Equal("й", c.lv2.Items(0).SubItems(1).Text)
            ' The last element is left as it is.
            Assert.Equal({"é", "é"}, Texts(c.lv, 2))
        End Using
    End Sub

End Class
