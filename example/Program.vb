Imports System.IO

''' <summary>
''' An example host: puts the control on a form as a COM container would, fills it from
''' "||"-separated text files, prints each event it raises and answers the accelerators.
''' </summary>
Module Program

    Private WithEvents list As InteropListView.InteropListView
    Private form As Form
    Private title As String

    Function Main(ByVal args() As String) As Integer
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
        For Each line As String In System.IO.File.ReadAllLines(args(0))
            list.AddItem(Split(line, "||"))
        Next
        If args.Length > 1 Then
            For Each line As String In System.IO.File.ReadAllLines(args(1))
                list.AddItem2(Split(line, "||"))
            Next
            list.SetPanel2Collapsed(False)
        End If
        Application.Run(form)
        Return 0
    End Function

    Private Sub Log(ByVal name As String, ParamArray values() As Object)
        Console.WriteLine(Trim(name & " " & Join(Array.ConvertAll(values, Function(v) CStr(v)), " ")))
    End Sub

    Private Sub list_Click() Handles list.Click
        Log("Click")
    End Sub

    Private Sub list_DblClick(ByVal clickedItem As Integer) Handles list.DblClick
        Log("DblClick", clickedItem)
    End Sub

    Private Sub list_LV1GotFocus() Handles list.LV1GotFocus
        Log("LV1GotFocus")
    End Sub

    Private Sub list_LV2GotFocus() Handles list.LV2GotFocus
        Log("LV2GotFocus")
    End Sub

    Private Sub list_ItemClick(ByVal index As Integer) Handles list.ItemClick
        Log("ItemClick", index)
    End Sub

    Private Sub list_MouseDownRight() Handles list.MouseDownRight
        Log("MouseDownRight")
    End Sub

    Private Sub list_DragDropEvent(ByVal targetIndex As Integer) Handles list.DragDropEvent
        Log("DragDropEvent", targetIndex)
    End Sub

    Private Sub list_lvSelectedIndexChanged() Handles list.lvSelectedIndexChanged
        Log("lvSelectedIndexChanged")
    End Sub

    Private Sub list_KeyPress(ByVal KeyAscii As Short) Handles list.KeyPress
        Log("KeyPress", KeyAscii)
    End Sub

    Private Sub list_KeyDown(ByVal KeyCode As Short, ByVal Shift As Short) Handles list.KeyDown
        Log("KeyDown", KeyCode, Shift)
    End Sub

    Private Sub list_KeyUp(ByVal KeyCode As Short, ByVal Shift As Short) Handles list.KeyUp
        Log("KeyUp", KeyCode, Shift)
    End Sub

    Private Sub list_EscPressed() Handles list.EscPressed
        Log("EscPressed")
    End Sub

    Private Sub list_EnterPressed(ByVal index As Integer) Handles list.EnterPressed
        Log("EnterPressed", index)
    End Sub

    Private Sub list_SortOrderChanged(ByVal WeCanPaste As Boolean) Handles list.SortOrderChanged
        Log("SortOrderChanged", WeCanPaste)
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
