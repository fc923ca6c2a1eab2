''' <summary>
''' Calls the inner lists' and buttons' protected handlers directly and records which host events
''' the control raises. Enter, Ctrl+C, Esc, double click, right mouse down and the two buttons each
''' raise one event in that order, while Ctrl+B and a left mouse down raise none. Focusing either
''' list clears the other list's selection and reports which list got focus.
''' </summary>
Public Class EventTests

    <Fact>
    Sub KeysClicksAndButtonsRaiseTheHostEvents()
        Using c = NewControl(3)
            Dim events As New List(Of String)
            AddHandler c.EnterPressed, Sub(index) events.Add("EnterPressed " & index)
            AddHandler c.ControlPressed, Sub(key) events.Add("ControlPressed " & key)
            AddHandler c.EscPressed, Sub() events.Add("EscPressed")
            AddHandler c.DblClick, Sub(index) events.Add("DblClick " & index)
            AddHandler c.MouseDownRight, Sub() events.Add("MouseDownRight")
            AddHandler c.OKClicked, Sub() events.Add("OKClicked")
            AddHandler c.CancelClicked, Sub() events.Add("CancelClicked")
            ' The row's number text is 0007 while it sits at position 2, and Enter and double
            ' click report 6, so the index follows the number text, not the position.
            c.SetItemText(2, 0, "0007")
            c.SelectItem(2)
            Raise(c.lv, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Dim ctrlC As New KeyEventArgs(Keys.Control Or Keys.C)
            Raise(c.lv, "OnKeyDown", ctrlC)
            ' A Ctrl+C that the control reports also has its key press suppressed.
            Assert.True(ctrlC.SuppressKeyPress)
            ' Ctrl+B is not reported to the host.
            Raise(c.lv, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.B))
            Raise(c.lv, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
            Raise(c.lv, "OnDoubleClick", EventArgs.Empty)
            Raise(c.lv, "OnMouseDown", New MouseEventArgs(System.Windows.Forms.MouseButtons.Right, 1, 5, 5, 0))
            Raise(c.lv, "OnMouseDown", New MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 5, 5, 0))
            Raise(c.btnOK, "OnClick", EventArgs.Empty)
            Raise(c.btnCancel, "OnClick", EventArgs.Empty)
            Assert.Equal({"EnterPressed 6", "ControlPressed C", "EscPressed", "DblClick 6", "MouseDownRight", "OKClicked", "CancelClicked"}, events)
        End Using
    End Sub

    <Fact>
    Sub FocusingOneListClearsTheOthersSelection()
        Using c = NewControl(3)
            c.AddItem2(Row(1))
            Dim focused As New List(Of String)
            AddHandler c.LV1GotFocus, Sub() focused.Add("LV1GotFocus")
            AddHandler c.LV2GotFocus, Sub() focused.Add("LV2GotFocus")
            c.SelectItem(1)
            Raise(c.lv2, "OnGotFocus", EventArgs.Empty)
            Assert.Empty(SelectedRows(c.lv))
            c.lv2.Items(0).Selected = True
            Raise(c.lv, "OnGotFocus", EventArgs.Empty)
            Assert.Empty(SelectedRows(c.lv2))
            Assert.Equal({"LV2GotFocus", "LV1GotFocus"}, focused)
        End Using
    End Sub

End Class
