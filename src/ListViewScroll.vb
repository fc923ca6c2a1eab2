''' <summary>
''' A ListView that raises Scroll once the base WndProc has handled a vertical scroll or a
''' mouse wheel message, so that the top row has already moved when the handler reads it.
''' </summary>
Public Class ListViewScroll
    Inherits ListView

    Public Event Scroll(ByVal sender As Object, ByVal e As EventArgs)

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_VSCROLL As Integer = &H115
        Const WM_MOUSEWHEEL As Integer = &H20A
        MyBase.WndProc(m)
        If m.Msg = WM_VSCROLL OrElse m.Msg = WM_MOUSEWHEEL Then
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End If
    End Sub
End Class
