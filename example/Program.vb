Imports System.IO

''' <summary>
''' An example host: puts the control on a form as a COM container would, fills it from
''' "||"-separated text files, prints each event it raises and answers the accelerators.
''' </summary>
Module Program

    ''' <summary>
    ''' WithEvents lets the Handles clauses below (OKClicked, CancelClicked, ControlPressed) attach
    ''' to the control; every other event is wired with AddHandler in Main.
    ''' </summary>
    Private WithEvents list As InteropListView.InteropListView
    Private form As Form
    ''' <summary>
    ''' The first file's name, used both as the window caption and as the heading of the print
    ''' preview.
    ''' </summary>
    Private title As String

    Function Main(ByVal args() As String) As Integer
        ' Every file is checked before anything is built, so a missing second file also ends with
        ' exit code 1 and no window.
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: Example.exe FILE [FILE2]")
            Return 1
        End If
        For Each file As String In args
            If Not System.IO.File.Exists(file) Then
                Console.Error.WriteLine("no such file: " & file)
                Return 1
            End If
        Next
        title = Path.GetFileName(args(0))
        list = New InteropListView.InteropListView With {.Dock = DockStyle.Fill}
        form = New Form With {.Text = title, .Size = New Drawing.Size(900, 600)}
        form.Controls.Add(list)
        ' Under Mono a ListView whose handle is made before its form is shown keeps a blank
        ' header that takes no clicks; setting View again once the form is shown lays it out.
        AddHandler form.Shown, Sub() list.View = InteropListView.InteropListView.ViewType.Details
        AddHandler list.Click, Sub() Log("Click")
        AddHandler list.DblClick, Sub(clickedItem) Log("DblClick", clickedItem)
        AddHandler list.LV1GotFocus, Sub() Log("LV1GotFocus")
        AddHandler list.LV2GotFocus, Sub() Log("LV2GotFocus")
        AddHandler list.ItemClick, Sub(index) Log("ItemClick", index)
        AddHandler list.MouseDownRight, Sub() Log("MouseDownRight")
        AddHandler list.DragDropEvent, Sub(targetIndex) Log("DragDropEvent", targetIndex)
        AddHandler list.lvSelectedIndexChanged, Sub() Log("lvSelectedIndexChanged")
        AddHandler list.KeyPress, Sub(keyAscii) Log("KeyPress", keyAscii)
        AddHandler list.KeyDown, Sub(keyCode, shift) Log("KeyDown", keyCode, shift)
        AddHandler list.KeyUp, Sub(keyCode, shift) Log("KeyUp", keyCode, shift)
        AddHandler list.EscPressed, Sub() Log("EscPressed")
        AddHandler list.EnterPressed, Sub(index) Log("EnterPressed", index)
        AddHandler list.SortOrderChanged, Sub(weCanPaste) Log("SortOrderChanged", weCanPaste)
        ' Each line becomes one row: for example "a||b||c" is passed as the three values a, b and
        ' c.
        For Each line As String In System.IO.File.ReadAllLines(args(0))
            list.AddItem(Split(line, "||"))
        Next
        ' Only a second file fills the other list and uncollapses its panel; with one file the
        ' panel is left as the control sets it.
        If args.Length > 1 Then
            For Each line As String In System.IO.File.ReadAllLines(args(1))
                list.AddItem2(Split(line, "||"))
            Next
            list.SetPanel2Collapsed(False)
        End If
        ' Run blocks until the form closes, which the OK and Cancel handlers do, and Main then
        ' returns 0.
        Application.Run(form)
        Return 0
    End Function

    ''' <summary>
    ''' Prints the event name and its arguments separated by spaces, e.g. Log("KeyDown", 65, 0)
    ''' prints "KeyDown 65 0"; with no values Join yields an empty string and Trim removes the
    ''' trailing space.
    ''' </summary>
    Private Sub Log(ByVal name As String, ParamArray values() As Object)
        Console.WriteLine(Trim(name & " " & Join(Array.ConvertAll(values, Function(v) CStr(v)), " ")))
    End Sub

    Private Sub list_OKClicked() Handles list.OKClicked
        Log("OKClicked")
        form.Close()
    End Sub

    Private Sub list_CancelClicked() Handles list.CancelClicked
        Log("CancelClicked")
        form.Close()
    End Sub

    ''' <summary>
    ''' The host's accelerators.
    ''' </summary>
    Private Sub list_ControlPressed(ByVal KeyAscii As String) Handles list.ControlPressed
        Log("ControlPressed", KeyAscii)
        Select Case KeyAscii
            Case "A"
                list.SelectAll()
            Case "C"
                list.CopySelection()
            Case "X"
                list.CutSelection()
            Case "V"
                ' With a selection the buffer is pasted at SelectedIndex, otherwise it is appended
                ' after the last row.
                If list.SelectedIndexCount > 0 Then
                    list.PasteSelection(list.SelectedIndex)
                Else
                    list.PasteSelectionAtEOF()
                End If
            Case "P"
                list.ShowPrintPreview(title)
        End Select
    End Sub

End Module
