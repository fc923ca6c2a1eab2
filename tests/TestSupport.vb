Imports System.Reflection

''' <summary>
''' Builds controls filled as a host fills them, and raises a list's own events the way
''' Windows Forms does, through its protected On… methods and WndProc.
''' </summary>
Module TestSupport

    ''' <summary>
    ''' A row with every column of lv: "0001", "text 1", cues, and the attribute columns.
    ''' </summary>
    Function Row(ByVal number As Integer, Optional ByVal text As String = Nothing) As String()
        ' Format pads the number to four digits, so 9 gives "0009", and column 6 counts down as 22
        ' - number, so Row(1) gives "21" and Row(3) gives "19".
        Return New String() {Format(number, "0000"), If(text, "text " & number), "00:00:0" & number & ":00 00:00:0" & number & ":12", "C", "0", "1", CStr(22 - number), "", "0", "7", "0", "ansi", "1", "0", "0", "LTR"}
    End Function

    Function NewControl(Optional ByVal rows As Integer = 0) As InteropListView.InteropListView
        Dim control As New InteropListView.InteropListView()
        ' Row i goes in at index i - 1, so index 0 holds "0001".
        For i As Integer = 1 To rows
            control.AddItem(Row(i))
        Next
        Return control
    End Function

    Function Texts(ByVal list As ListView, Optional ByVal column As Integer = 0) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(column).Text).ToArray()
    End Function

    Function SelectedRows(ByVal list As ListView) As Integer()
        Return list.Items.Cast(Of ListViewItem)().Where(Function(item) item.Selected).Select(Function(item) item.Index).ToArray()
    End Function

    Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        Dim target As MethodInfo = Nothing
        Dim type As Type = control.GetType()
        ' The search climbs from the runtime type through its bases and looks only at methods
        ' declared at each level, so the first match is the most derived override.
        While target Is Nothing
            target = type.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            type = type.BaseType
        End While
        ' Calling the protected method raises the event the way the framework does, including any
        ' override in the control.
        target.Invoke(control, New Object() {e})
    End Sub

    Sub SendWndProc(ByVal control As Control, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr)
        ' Reading Handle creates the native window if it does not exist yet, so the message
        ' targets a real window.
        Dim m As Message = Message.Create(control.Handle, msg, wParam, lParam)
        ' WndProc takes its Message by reference, and any change it makes stays in the argument
        ' array without being read back.
        control.GetType().GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {m})
    End Sub

    Function ShowOnForm(ByVal control As Control) As Form
        ' A sized, shown form gives the docked control real bounds, so there are visible rows to
        ' scroll. DoEvents lets the show and layout messages run first, and the caller disposes
        ' the form.
        Dim form As New Form With {.Size = New Size(800, 600)}
        control.Dock = DockStyle.Fill
        form.Controls.Add(control)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

End Module
