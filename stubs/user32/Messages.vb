' Stand-in for Windows' user32.dll SendMessage under Mono, the managed half: libuser32.so (user32.c)
' hands each call here. It does the work of the list and header messages that InteropListView
' sends and answers 0 to any other.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class Messages

    Const LVM_GETHEADER As Integer = &H1000 + 31
    Const LVM_SETITEMSTATE As Integer = &H1000 + 43
    Const HDM_GETITEM As Integer = &H1200 + 11
    Const HDM_SETITEM As Integer = &H1200 + 12
    Const HDI_FORMAT As Integer = 4
    Const LVIS_SELECTED As Integer = 2

    ' The handles given out for column headers, each standing for its list.
    Private Shared ReadOnly headers As New Dictionary(Of IntPtr, WeakReference)
    ' The header format (fmt) kept for each column.
    Private Shared ReadOnly formats As New System.Runtime.CompilerServices.ConditionalWeakTable(Of ColumnHeader, Object)

    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As IntPtr, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Select Case Low32(msg)
            Case LVM_SETITEMSTATE
                Dim list As ListView = TryCast(Control.FromHandle(hWnd), ListView)
                If list Is Nothing Then Return IntPtr.Zero
                Dim stateMask As Integer = Marshal.ReadInt32(lParam, 16)
                If (stateMask And LVIS_SELECTED) <> 0 Then
                    Dim selected As Boolean = (Marshal.ReadInt32(lParam, 12) And LVIS_SELECTED) <> 0
                    Dim index As Integer = Low32(wParam)
                    If index = -1 Then
                        For Each item As ListViewItem In list.Items
                            item.Selected = selected
                        Next
                    Else
                        list.Items(index).Selected = selected
                    End If
                End If
                Return New IntPtr(1)
            Case LVM_GETHEADER
                Dim list As ListView = TryCast(Control.FromHandle(hWnd), ListView)
                If list Is Nothing Then Return IntPtr.Zero
                For Each header In headers
                    If header.Value.Target Is list Then Return header.Key
                Next
                ' The real LVM_GETHEADER returns the header control's own window handle; this stub
                ' makes one up, numbered from &H7E000001 in order of first request, and returns
                ' the same one for the same list.
                Dim handle As New IntPtr(&H7E000000 + headers.Count + 1)
                headers(handle) = New WeakReference(list)
                Return handle
            Case HDM_GETITEM, HDM_SETITEM
                Dim owner As WeakReference = Nothing
                If Not headers.TryGetValue(hWnd, owner) Then Return IntPtr.Zero
                Dim list As ListView = TryCast(owner.Target, ListView)
                Dim column As Integer = Low32(wParam)
                If list Is Nothing OrElse column < 0 OrElse column >= list.Columns.Count Then Return IntPtr.Zero
                ' Only the format field is handled; the real header also fills text, width and the
                ' other fields the mask asks for, and reports its actual format rather than 0 for
                ' a column never set.
                If (Marshal.ReadInt32(lParam, 0) And HDI_FORMAT) <> 0 Then
                    Dim fmtOffset As Integer = 8 + 2 * IntPtr.Size + 4
                    Dim header As ColumnHeader = list.Columns(column)
                    If Low32(msg) = HDM_GETITEM Then
                        Dim fmt As Object = 0
                        formats.TryGetValue(header, fmt)
                        Marshal.WriteInt32(lParam, fmtOffset, CInt(fmt))
                    Else
                        formats.Remove(header)
                        formats.Add(header, Marshal.ReadInt32(lParam, fmtOffset))
                    End If
                End If
                Return New IntPtr(1)
        End Select
        Return IntPtr.Zero
    End Function

    ' The low 32 bits, sign-extended: an Integer that the caller passed in a pointer-sized slot.
    Private Shared Function Low32(ByVal value As IntPtr) As Integer
        Return CInt((value.ToInt64() << 32) >> 32)
    End Function

End Class
