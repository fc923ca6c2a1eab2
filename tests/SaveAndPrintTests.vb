Imports System.IO
Imports BrightIdeasSoftware

Public Class SaveAndPrintTests

    ''' <summary>
    ''' Runs a call that opens a modal dialog and answers the dialog as a user would, from a
    ''' timer started before the call.
    ''' </summary>
    Private Sub Answer(ByVal action As Action, ByVal answerDialog As Action(Of Form))
        ' A Windows Forms timer ticks on this thread, so Tick runs inside the modal dialog's
        ' message loop while action is still blocked in its call.
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick,
                Sub()
                    ' A tick that comes before the dialog opens finds no modal form and waits for
                    ' the next one.
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                    If dialog Is Nothing Then Return
                    ' The timer stops before answering, so the same dialog is not answered twice.
                    timer.Stop()
                    answerDialog(dialog)
                End Sub
            timer.Start()
            action()
        End Using
    End Sub

    ''' <summary>
    ''' Saves through the dialog with the filter chosen, or cancels it when filterIndex is 0,
    ''' and gives the file's bytes, or Nothing when there is no file.
    ''' </summary>
    Private Function Save(ByVal c As InteropListView.InteropListView, ByVal filterIndex As Integer) As Byte()
        ' A fresh GUID name keeps runs from reading each other's files.
        Dim fileName As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        Answer(Sub() c.SaveListView(),
            Sub(dialog)
                If filterIndex = 0 Then
                    dialog.Close()
                    Return
                End If
                Dim boxes = dialog.Controls.OfType(Of ComboBox)()
                ' The filter list is the drop-down-list combo, so filterIndex 1 picks its first
                ' entry; the editable combo is the file name box.
                boxes.First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDownList).SelectedIndex = filterIndex - 1
                boxes.First(Function(b) b.DropDownStyle <> ComboBoxStyle.DropDownList).Text = fileName
                dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
            End Sub)
        If Not System.IO.File.Exists(fileName) Then Return Nothing
        Try
            Return System.IO.File.ReadAllBytes(fileName)
        Finally
            System.IO.File.Delete(fileName)
        End Try
    End Function

    <Fact>
    Sub SaveListViewWritesTheSelectedRowsAsUtf16ForEitherFilterAndNothingWhenCancelled()
        Using c = NewControl(3)
            c.SelectItem(0)
            c.SelectItem(2)
            Dim entries As New List(Of String)
            For Each n In {1, 3}
                ' Rows 0 and 2 hold subtitles 1 and 3. Each entry is the number, a tab, the cue
                ' column, a line break, then the text; for Row(1) that is "0001", tab,
                ' "00:00:01:00 00:00:01:12", newline, "text 1", newline.
                entries.Add(Row(n)(0) & vbTab & Row(n)(2) & Environment.NewLine & Row(n)(1) & Environment.NewLine)
            Next
            Dim unicode As New Text.UnicodeEncoding()
            ' The first filter writes UTF-16 with its byte-order mark, with one extra line break
            ' between entries.
            Assert.Equal(unicode.GetPreamble().Concat(unicode.GetBytes(Join(entries.ToArray(), Environment.NewLine))), Save(c, 1))
            For i As Integer = 0 To 1
                ' The second filter adds an attribute line to each entry, and Row's column 6 gives
                ' "21" for i = 0 and "19" for i = 1.
                entries(i) &= "Align: C" & vbTab & "Italics: 0" & vbTab & "Outline: 1" & vbTab & "Row: " & Row(2 * i + 1)(6) & vbTab & "Comments: "
            Next
            ' GetString keeps the byte-order mark as a character, which Substring(1) drops; here
            ' entries are separated by two line breaks.
            Assert.Equal(Join(entries.ToArray(), Environment.NewLine & Environment.NewLine), unicode.GetString(Save(c, 2)).Substring(1))
            ' Closing the dialog leaves no file, so Save gives Nothing.
            Assert.Null(Save(c, 0))
        End Using
    End Sub

    <Fact>
    Sub ShowPrintPreviewPreviewsLvUnderTheTitle()
        Using c = NewControl(3)
            Dim printer As ListViewPrinter = Nothing
            Answer(Sub() c.ShowPrintPreview("A title"),
                Sub(dialog)
                    ' The preview's Document is read before the dialog is closed.
                    printer = TryCast(CType(dialog, PrintPreviewDialog).Document, ListViewPrinter)
                    dialog.Close()
                End Sub)
            Assert.Same(c.lv, printer.ListView)
            Assert.Equal("A title", printer.Header)
        End Using
    End Sub

End Class
