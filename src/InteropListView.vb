' Exposes to COM clients a WinForms user control built around a main subtitle list lv, a second
' list lv2 in the other pane of SplitContainer1, and a list lvBuffer that holds rows for cut, copy
' and paste. Rows in lv carry their number as text in the first column. Delete, cut, paste at end
' and drops from lv2 all finish in RenumberSubtitles, which rewrites those numbers from row
' positions and then re-applies the user's column sort. Column clicks, pastes and renumbering
' share ColumnSortOrder, currentSortedColumn, currentSortedColumnOrder and
' m_SortedByNumberAscending, and they install ListViewItemComparer or clear the sorter in an order
' that keeps pasted and dropped rows where they were put. Text passed with a charset number is
' reinterpreted from ANSI bytes into that charset's code page before it is added, while Compare,
' ClearColoring and the Scroll handlers mark differing cells and align the two lists.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports BrightIdeasSoftware

<ComClass("07458a0e-9ea1-48de-adf9-0f88242ee998", "2474192f-3b55-4d78-9403-307a7a2f636f", "c09dc5e6-32a5-4710-a435-e78837327620")> _
Partial Public Class InteropListView
    Inherits UserControl

    ' Methods/properties to export as COM-Objects
    ' Exports as COM-Object
    Public Const ClassId As String = "07458a0e-9ea1-48de-adf9-0f88242ee998"
    'Creates new Interface-GUIDs each time build so make File GUID static
    Public Const InterfaceId As String = "2474192f-3b55-4d78-9403-307a7a2f636f"
    ''' <summary>
    ''' The three GUID constants must match the ComClass attribute's class, interface and events
    ''' arguments, in that order, since both describe the same COM registration.
    ''' </summary>
    Public Const EventsId As String = "c09dc5e6-32a5-4710-a435-e78837327620"

    'Code for making text work in SSA editor
    ' Character Set Constants
    Const CHARSET_WESTERN As Integer = 0
    ''' <summary>
    ''' Charset identifiers that CharsetToCodepage turns into code pages, for example 128 into 932
    ''' and 204 into 1251; callers pass them as the encoding argument of AddItem, AddItem2,
    ''' InsertItem and ConvertToUnicode.
    ''' </summary>
    Const CHARSET_JAPANESE As Integer = 128
    Const CHARSET_KOREAN As Integer = 129
    Const CHARSET_JOHAB As Integer = 130
    Const CHARSET_CHINESE_SIMPLIFIED As Integer = 134
    Const CHARSET_CHINESE_TRADITIONAL As Integer = 136
    Const CHARSET_GREEK As Integer = 161
    Const CHARSET_TURKISH As Integer = 162
    Const CHARSET_VIETNAMESE As Integer = 163
    Const CHARSET_HEBREW As Integer = 177
    Const CHARSET_ARABIC As Integer = 178
    Const CHARSET_BALTIC As Integer = 186
    Const CHARSET_CYRILLIC As Integer = 204
    Const CHARSET_THAI As Integer = 222
    Const CHARSET_CENTRAL_EUROPEAN As Integer = 238

    ''' <summary>
    ''' True only while the constructor runs, so SetTileWidthToControlWidth does nothing if lv's
    ''' ClientSizeChanged fires during InitializeComponent; the constructor sizes the tiles once
    ''' after clearing it.
    ''' </summary>
    Private loading As Boolean = False

    ''' <summary>
    ''' Remembered sort order of each lv column, indexed by column number and sized once in the
    ''' constructor from the columns lv has then. Column clicks cycle an entry, PasteSelection
    ''' resets all of them to None and RenumberSubtitles sets column 0 to Ascending.
    ''' </summary>
    Dim ColumnSortOrder() As System.Windows.Forms.SortOrder
    ''' <summary>
    ''' The last clicked column and its order, held as the Integer value of SortOrder;
    ''' RenumberSubtitles reads both to re-install that column's comparer after it renumbers.
    ''' </summary>
    Dim currentSortedColumn As Integer
    Dim currentSortedColumnOrder As Integer
    ''' <summary>
    ''' Insertion index given to the last PasteSelection call and exposed through
    ''' PreopInsertionPoint; drops and pastes at the end do not change it.
    ''' </summary>
    Dim m_PreopInsertionPoint As Integer
    ''' <summary>
    ''' True initially, matching the ascending arrow the constructor puts on column 0, and
    ''' afterwards only after a click leaves column 0 ascending. RenumberSubtitles skips re-sorting
    ''' by number while it is True.
    ''' </summary>
    Dim m_SortedByNumberAscending As Boolean = True
    ''' <summary>
    ''' Tile height in lines of text: SetTileItemHeight multiplies one measured line of lv's font by
    ''' this value.
    ''' </summary>
    Dim m_TileItemHeight As Integer = 4
    ''' <summary>
    ''' Gates both Scroll handlers. The View setter turns it on for Details and off for every other
    ''' view, and SyncEnabled can override it afterwards.
    ''' </summary>
    Dim m_syncEnabled As Boolean = False

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ' Runs when the assembly is registered for COM because of ComRegisterFunction; the type is
        ' handed to ComRegistration.RegisterControl, and Unregister mirrors this on
        ' unregistration.
        ComRegistration.RegisterControl(t)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ''' <summary>
    ''' Visible, Enabled, the two colors, BackgroundImage and Refresh re-expose base members to give
    ''' them the fixed dispatch IDs 1 to 6 on the COM interface; each reads and writes the base
    ''' control directly.
    ''' </summary>
    <DispId(1)> _
    Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    <DispId(2)> _
    Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    <DispId(3)> _
    Property ForegroundColor As Integer
        Get
            ' COM clients see colors as OLE color integers, so each get and set converts through
            ' ActiveXControlHelpers in opposite directions.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    <DispId(4)> _
    Property BackgroundColor As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    <DispId(5)> _
    Public Overrides Property BackgroundImage() As Image
        Get
            ' Always Nothing, because the setter never stores an image: a non-null value shows a
            ' message box first, and the base image is cleared either way.
            Return Nothing
        End Get
        Set(ByVal value As Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    <DispId(6)> _
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Handles the class's own KeyPress event declared with the other COM events, whose argument is
    ''' a key code rather than KeyPressEventArgs; code 27, Escape, becomes EscPressed.
    ''' </summary>
    Private Sub InteropListView_KeyPress(ByVal KeyAscii As System.Int16) Handles Me.KeyPress
        If KeyAscii = 27 Then
            RaiseEvent EscPressed()
        End If
    End Sub

    Private Sub InteropListView_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    Public Sub New()
        ' Set before InitializeComponent and cleared only after the sort array and arrow are in
        ' place, so the tile resize that depends on it waits for the final call below.
        loading = True

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()
        Application.EnableVisualStyles()

        ' Both visible lists are double buffered through SetDoubleBuffered, which reaches the
        ' protected DoubleBuffered property by reflection.
        SetDoubleBuffered(lv, True)
        SetDoubleBuffered(lv2, True)


        ' init sorting
        ReDim ColumnSortOrder(lv.Columns.Count - 1)
        ' One entry per lv column, each starting at Ascending, so a first click on any column
        ' moves it to Descending; after a paste has reset all entries to None, a first click gives
        ' Ascending.
        For i As Integer = 0 To lv.Columns.Count - 1
            ColumnSortOrder(i) = System.Windows.Forms.SortOrder.Ascending
        Next
        ' Only column 0 shows an arrow at start, ascending, which agrees with
        ' m_SortedByNumberAscending starting as True.
        SetSortIcon(0, SortOrder.Ascending)

        loading = False

        ' Now that loading is False, both lists get their tile width from lv's client width.
        SetTileWidthToControlWidth()

    End Sub

    ' standard UserControl code to fix the activex control correctly
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Listen for operating system messages
        Const WM_SETFOCUS As Integer = 7
        Const WM_PARENTNOTIFY = 528
        Const WM_LBUTTONDOWN = 513 'Mouse Click on client control
        Const WM_DESTROY As Integer = &H2

        ' WM_SETFOCUS (7) raises Enter. WM_PARENTNOTIFY (528) for a left (513) or right (516)
        ' button press on a child raises Enter only when focus is not already inside, so a click
        ' that moves focus between children does not raise it again. WM_DESTROY (2) disposes the
        ' control once and forces a collection. Every message still reaches MyBase.WndProc
        ' afterwards.
        Select Case m.Msg
            Case WM_SETFOCUS
                'The control got the focus now
                Me.OnEnter(New EventArgs)
            Case WM_PARENTNOTIFY
                'Here we check for a click on a child control or its bounding area
                If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = 516 Then 'WM_RBUTTONDOWN = 516
                    If Me.ContainsFocus = False Then Me.OnEnter(New EventArgs)
                End If
            Case WM_DESTROY
                If Not Me.IsDisposed AndAlso Not Me.Disposing Then
                    Me.Dispose()
                    System.GC.Collect()
                End If
        End Select

        ' Call the default handler
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Every child control added to this control is passed with ValidationHandler to
    ''' ActiveXControlHelpers.WireUpHandlers.
    ''' </summary>
    Private Sub InteropListView_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Emulates leaving the whole control: nothing happens while focus is still inside any child.
    ''' Otherwise Leave is raised, and when CausesValidation is set Validating follows; a cancel
    ''' puts focus back on the active child and skips Validated, so Validated comes only after an
    ''' uncanceled Validating.
    ''' </summary>
    Friend Sub ValidationHandler(sender As Object, e As EventArgs)
        If Me.ContainsFocus Then
            Return
        End If
        Me.OnLeave(e)
        If Not Me.CausesValidation Then
            Return
        End If
        Dim args = New CancelEventArgs()
        Me.OnValidating(args)
        If args.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
            Me.ActiveControl.Focus()
            Return
        End If
        Me.OnValidated(e)
    End Sub

    <DispId(7)> _
    ReadOnly Property SelectedIndex As Integer
        Get
            ' First selected position in lv, or -1 when nothing is selected. If the read throws,
            ' the empty Catch lets the getter end without a Return, so COM sees 0; the other
            ' getters with empty Catch blocks likewise give 0, False or Nothing on failure.
            Try
                If (Me.lv.SelectedIndices.Count > 0) Then
                    Return Me.lv.SelectedIndices.Item(0)
                End If
                Return -1
            Catch ex As System.Exception
            End Try
        End Get
    End Property

    <DispId(8)> _
    ReadOnly Property SelectedIndexes As Integer()
        Get
            ' Copies lv's selected positions into a new array; with no selection the array is
            ' declared with upper bound -1, so it comes back empty rather than Nothing.
            Try
                Dim totalItems As Integer
                Dim i As Integer
                Dim selectedItem As Integer
                Dim selectedList As SelectedIndexCollection
                selectedList = lv.SelectedIndices
                totalItems = selectedList.Count
                Dim indexes(totalItems - 1) As Integer
                For Each selectedItem In selectedList
                    indexes(i) = selectedItem
                    i = i + 1
                Next
                Return indexes
            Catch ex As System.Exception
            End Try
        End Get
    End Property

    <DispId(9)> _
    ReadOnly Property SelectedIndexesFromText As Integer()
        Get
            ' Returns zero-based numbers read from the first column, not positions, sorted
            ' ascending. Example: selected rows showing "0007" and "0002" give {1, 6} wherever a
            ' column sort has placed them. A non-numeric first column makes CInt throw, and the
            ' getter returns Nothing.
            Try
                Dim totalItems As Integer
                Dim i As Integer
                Dim selectedList As SelectedListViewItemCollection
                selectedList = lv.SelectedItems
                totalItems = selectedList.Count
                Dim indexes(totalItems - 1) As Integer
                For Each listitem As ListViewItem In selectedList
                    indexes(i) = CInt(listitem.Text) - 1
                    i = i + 1
                Next
                Array.Sort(indexes)
                Return indexes
            Catch ex As System.Exception
            End Try
        End Get
    End Property

    <DispId(10)> _
    ReadOnly Property SelectedIndexCount As Integer
        Get
            ' Counts selected rows in lv only; lv2's selection is not included.
            Return lv.SelectedIndices.Count
        End Get
    End Property

    ''' <summary>
    ''' Hidden from COM. An out-of-range index throws from the first line; only the focus call that
    ''' follows is guarded.
    ''' </summary>
    <ComVisible(False)> _
    WriteOnly Property Selected(ByVal index As Integer) As Boolean
        Set(ByVal value As Boolean)
            lv.Items.Item(index).Selected = value
            Try
                lv.Select()
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(12)> _
    WriteOnly Property MultiSelect As Boolean
        Set(ByVal value As Boolean)
            lv.MultiSelect = value
        End Set
    End Property

    <DispId(13)> _
    ReadOnly Property PreopInsertionPoint As Integer
        Get
            ' Last insertion index handed to PasteSelection, 0 before any paste.
            Return m_PreopInsertionPoint
        End Get
    End Property

    ''' <summary>
    ''' Members are in the same order as System.Windows.Forms.View, LargeIcon 0 through Tile 4, so
    ''' the View property converts between the two by value.
    ''' </summary>
    Enum ViewType
        LargeIcon
        Details
        SmallIcon
        List
        Tile
    End Enum

    <DispId(14)> _
    Property View() As ViewType
        Get
            Try
                Return CType(lv.View, ViewType)
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As ViewType)
            ' Both lists get the same view, each inside its own BeginUpdate and EndUpdate. Scroll
            ' sync is then switched on only for Details, so choosing Tile, for example, turns it
            ' off even if SyncEnabled had set it.
            Try
                lv.BeginUpdate()
                lv.View = CType(value, System.Windows.Forms.View)
                lv.EndUpdate()
                lv2.BeginUpdate()
                lv2.View = CType(value, System.Windows.Forms.View)
                lv2.EndUpdate()
                lv.Refresh()
                lv2.Refresh()
                m_syncEnabled = value = ViewType.Details
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(15)> _
    Property ColumnPosition(ByVal index As Integer) As Integer
        Get
            Try
                ' Reads lv only. The setter moves the same column in lv and lv2, so both lists
                ' need a column at that index; if lv2 lacks it, the lv2 step throws after lv has
                ' already moved and the error is swallowed.
                Return lv.Columns(index).DisplayIndex
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Integer)
            Try
                lv.Columns(index).DisplayIndex = value
                lv2.Columns(index).DisplayIndex = value
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(16)> _
    Property ColumnWidth(ByVal columnIndex As Integer) As Integer
        Get
            Try
                ' Width is read from lv; the setter applies the same width to the column at that
                ' index in both lists.
                Return Me.lv.Columns.Item(columnIndex).Width
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Integer)
            Try
                lv.Columns.Item(columnIndex).Width = value
                lv2.Columns.Item(columnIndex).Width = value
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(17)> _
    Property ColumnHeadersVisible As Integer
        Get
            Try
                ' Controls lv2's header only; the integer is the ColumnHeaderStyle value, 0 None,
                ' 1 Nonclickable, 2 Clickable.
                Return CType(lv2.HeaderStyle, Integer)
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Integer)
            Try
                lv2.HeaderStyle = CType(value, ColumnHeaderStyle)
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(18)> _
    ReadOnly Property SortedByNumberAscending As Boolean
        Get
            Return m_SortedByNumberAscending
        End Get
    End Property

    <DispId(19)> _
    ReadOnly Property ListCount As Integer
        Get
            Try
                ' Rows in lv; BufferListCount gives the same count for lvBuffer, the paste source.
                Return Me.lv.Items.Count()
            Catch ex As System.Exception
            End Try
        End Get
    End Property

    <DispId(20)> _
    ReadOnly Property BufferListCount As Integer
        Get
            Try
                Return Me.lvBuffer.Items.Count()
            Catch ex As System.Exception
            End Try
        End Get
    End Property

    <DispId(21)> _
    Public Property Gridlines() As Boolean
        Get
            Try
                Return Me.lv.GridLines
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                Me.lv.GridLines = value
                Me.lv2.GridLines = value
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(22)> _
    Property ScrollBars As Boolean
        Get
            Try
                Return Me.lv.Scrollable
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                Me.lv.Scrollable = value
                Me.lv2.Scrollable = value
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(23)> _
    ReadOnly Property BufferCanPaste As Boolean
        Get
            ' True when a cut, copy or drop has left rows in lvBuffer; both paste methods return
            ' at once when it is False.
            Return lvBuffer.Items.Count > 0
        End Get
    End Property

    <DispId(24)> _
    Property RTL() As Boolean
        Get
            ' Converts the RightToLeft enum value to Boolean, so No (0) reads False while both Yes
            ' (1) and Inherit (2) read True; the setter writes only Yes or No.
            Return CType(Me.lv.RightToLeft, Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me.lv.RightToLeft = If(value, System.Windows.Forms.RightToLeft.Yes, System.Windows.Forms.RightToLeft.No)
        End Set
    End Property

    <DispId(25)> _
    Property RTL2() As Boolean
        Get
            ' Same conversion as RTL, applied to lv2.
            Return CType(Me.lv2.RightToLeft, Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me.lv2.RightToLeft = If(value, System.Windows.Forms.RightToLeft.Yes, System.Windows.Forms.RightToLeft.No)
        End Set
    End Property

    <DispId(26)> _
    Property RTLLayout() As Boolean
        Get
            ' RightToLeftLayout is set per list, RTLLayout for lv and RTL2Layout for lv2,
            ' independently of the RTL properties.
            Return Me.lv.RightToLeftLayout
        End Get
        Set(ByVal value As Boolean)
            Me.lv.RightToLeftLayout = value
        End Set
    End Property

    <DispId(27)> _
    Property RTL2Layout() As Boolean
        Get
            Return Me.lv2.RightToLeftLayout
        End Get
        Set(ByVal value As Boolean)
            Me.lv2.RightToLeftLayout = value
        End Set
    End Property

    <DispId(28)> _
    Public Property LV2TabStop As Boolean
        Get
            Return lv2.TabStop
        End Get
        Set(ByVal value As Boolean)
            lv2.TabStop = value
        End Set
    End Property

    <DispId(29)> _
    Property SplitterOrientation As Integer
        Get
            Try
                ' The integer is the Orientation value, 0 Horizontal and 1 Vertical. After
                ' changing it, the setter pumps pending window messages with DoEvents.
                Return CType(SplitContainer1.Orientation, Integer)
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Integer)
            Try
                SplitContainer1.Orientation = CType(value, Orientation)
                Application.DoEvents()
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(30)> _
    Property SplitterDistance As Integer
        Get
            Try
                Return SplitContainer1.SplitterDistance
            Catch ex As System.Exception
            End Try
        End Get
        Set(ByVal value As Integer)
            Try
                ' Splitter position of SplitContainer1 in pixels; a value the container rejects
                ' throws and is ignored.
                SplitContainer1.SplitterDistance = value
            Catch ex As System.Exception
            End Try
        End Set
    End Property

    <DispId(31)> _
    WriteOnly Property FontSize As Integer
        Set(ByVal value As Integer)
            ' Every row of both lists and both lists themselves get a new Tahoma font at the given
            ' point size, and then the list fonts are rebuilt once more by name at that size. The
            ' tile height is recomputed last because SetTileItemHeight measures lv's new font.
            Dim itemListview As ListViewItem
            Dim itemListview2 As ListViewItem
            For Each itemListview In lv.Items
                itemListview.Font = New Font("Tahoma", value)
            Next
            lv.Font = New Font("Tahoma", value)
            For Each itemListview2 In lv2.Items
                itemListview2.Font = New Font("Tahoma", value)
            Next
            lv2.Font = New Font("Tahoma", value)
            lv.Font = New Font(lv.Font.Name, value)
            lv2.Font = New Font(lv2.Font.Name, value)
            SetTileItemHeight()
        End Set
    End Property

    <DispId(32)> _
    Property TileItemHeight As Integer
        Get
            ' Number of text lines per tile, 4 by default, and setting it resizes the tiles at
            ' once. Example: a measured line height of 14 with a value of 4 gives tiles 56 pixels
            ' high.
            Return m_TileItemHeight
        End Get
        Set(ByVal value As Integer)
            m_TileItemHeight = value
            SetTileItemHeight()
        End Set
    End Property

    <DispId(33)> _
    ReadOnly Property SubtitleNumberFromIndex(ByVal index As Integer) As Integer
        Get
            ' Parses the first column of the row at that position, so "0012" gives 12; an invalid
            ' index or non-numeric text throws.
            Return CInt(lv.Items(index).Text)
        End Get
    End Property

    <DispId(34)> _
    Sub SelectAll()
        ' Selects every row of lv with one native state message for index -1 instead of looping
        ' over items; SelectAll2, SelectNone and SelectNone2 do the same for lv2 or clear the
        ' selection.
        NativeMethods.SelectAllItems(lv)
    End Sub

    <DispId(35)> _
    Sub SelectAll2()
        NativeMethods.SelectAllItems(Me.lv2)
    End Sub

    <DispId(36)> _
    Sub SelectNone()
        NativeMethods.DeselectAllItems(lv)
    End Sub

    <DispId(37)> _
    Sub SelectNone2()
        NativeMethods.DeselectAllItems(lv2)
    End Sub

    <DispId(38)> _
    Function GetItemFromBuffer(ByVal index As Integer) As String

        Dim strLine As String = ""

        Try
            ' Joins the first twelve cells of a buffer row with "||", giving eleven separators. A
            ' row with fewer than twelve cells or an out-of-range index throws inside the Try, and
            ' the empty string set above is returned.
            strLine = lvBuffer.Items(index).SubItems(0).Text & "||" &
                            lvBuffer.Items(index).SubItems(1).Text & "||" &
                            lvBuffer.Items(index).SubItems(2).Text & "||" &
                            lvBuffer.Items(index).SubItems(3).Text & "||" &
                            lvBuffer.Items(index).SubItems(4).Text & "||" &
                            lvBuffer.Items(index).SubItems(5).Text & "||" &
                            lvBuffer.Items(index).SubItems(6).Text & "||" &
                            lvBuffer.Items(index).SubItems(7).Text & "||" &
                            lvBuffer.Items(index).SubItems(8).Text & "||" &
                            lvBuffer.Items(index).SubItems(9).Text & "||" &
                            lvBuffer.Items(index).SubItems(10).Text & "||" &
                            lvBuffer.Items(index).SubItems(11).Text
        Catch ex As System.Exception
        End Try

        Return strLine

    End Function

    <DispId(39)> _
    Sub AddItem(ByRef items() As String, Optional ByVal encoding As Integer = -1)
        ' -1 means no conversion. Otherwise Convert rewrites the array in place and returns it, so
        ' the caller's ByRef array also ends up holding the converted text; by default its last
        ' element is left as passed.
        If Not encoding = -1 Then items = Convert(items, encoding)
        Dim lvi As New ListViewItem(items)
        lv.Items.Add(lvi)
    End Sub

    <DispId(40)> _
    Sub AddItem2(ByRef items() As String, Optional ByVal encoding As Integer = -1)
        ' Same as AddItem, but the row goes to lv2.
        If Not encoding = -1 Then items = Convert(items, encoding)
        Dim lvi As New ListViewItem(items)
        lv2.Items.Add(lvi)
    End Sub

    Private Sub AddItemToBuffer(ByRef items() As String)
        Dim lvi As New ListViewItem(items)
        ' Unlike the public add methods, buffer rows are never charset-converted.
        lvBuffer.Items.Add(lvi)
    End Sub

    <DispId(41)> _
    Sub ClearBuffer()
        lvBuffer.Items.Clear()
    End Sub

    <DispId(42)> _
    Sub InsertItem(ByRef items() As String, ByVal index As Integer, ByVal encoding As Integer)
        ' Here the encoding argument is required, and -1 inserts without conversion. The row goes
        ' in at that position in lv, and nothing is renumbered.
        If Not encoding = -1 Then items = Convert(items, encoding)
        Dim lvi As New ListViewItem(items)
        lv.Items.Insert(index, lvi)
    End Sub

    <DispId(43)> _
    Sub RemoveItem(ByVal index As Integer)
        ' Removes by position without renumbering; the remaining rows keep their old numbers until
        ' RenumberSubtitles runs.
        lv.Items.RemoveAt(index)
    End Sub

    <DispId(44)> _
    Sub Clear()
        lv.Items.Clear()
    End Sub

    <DispId(45)> _
    Sub Clear2()
        lv2.Items.Clear()
    End Sub

    <DispId(46)> _
    Sub BeginUpdate()
        ' Pair each BeginUpdate with an EndUpdate on the same list, because painting of that list
        ' stays suspended in between.
        lv.BeginUpdate()
    End Sub

    <DispId(47)> _
    Sub BeginUpdate2()
        lv2.BeginUpdate()
    End Sub

    <DispId(48)> _
    Sub EndUpdate()
        lv.EndUpdate()
    End Sub

    <DispId(49)> _
    Sub EndUpdate2()
        lv2.EndUpdate()
    End Sub

    Private Function IndexFromSubtitleNumber(ByVal number As Integer) As Integer
        Dim i As Integer
        For i = 0 To lv.Items.Count - 1
            If CInt(lv.Items(i).Text) = number Then
            End If
        Next
    End Function

    <DispId(50)> _
    Sub SetItemText(ByVal itemIndex As Integer, ByVal subItemIndex As Integer, ByVal text As String)
        Dim subtitleNumber As Integer = CInt(lv.Items(itemIndex).Text) - 1
        ' Writes one cell of lv directly; writing cell 0 changes the row's number, which the next
        ' RenumberSubtitles overwrites from the row's position.
        lv.Items(itemIndex).SubItems(subItemIndex).Text = text
    End Sub

    <DispId(51)> _
    Function GetItemText(ByVal itemIndex As Integer, ByVal subItemIndex As Integer) As String
        Return lv.Items(itemIndex).SubItems(subItemIndex).Text
    End Function

    <DispId(52)> _
    Function GetTileWidth() As Integer
        ' Tile size is read from lv only, and SetTileWidth and SetTileHeight change only lv;
        ' SetTileWidthToControlWidth and SetTileItemHeight resize both lists and overwrite the
        ' width or height respectively.
        Return lv.TileSize.Width
    End Function

    <DispId(53)> _
    Function GetTileHeight() As Integer
        Return lv.TileSize.Height
    End Function

    <DispId(54)> _
    Sub SetTileWidth(ByVal width As Integer)
        Dim widthSize As Size = New Size
        widthSize.Width = width
        widthSize.Height = lv.TileSize.Height
        lv.TileSize = widthSize
    End Sub

    <DispId(55)> _
    Sub SetTileHeight(ByVal height As Integer)
        Dim heightSize As Size = New Size
        heightSize.Height = height
        heightSize.Width = lv.TileSize.Width
        lv.TileSize = heightSize
    End Sub

    <DispId(56)> _
    Sub SetPanel2Collapsed(ByVal collapsed As Boolean)
        SplitContainer1.Panel2Collapsed = collapsed
    End Sub

    Private Sub SetDoubleBuffered(ByVal control As Control, ByVal enable As Boolean)
        ' DoubleBuffered is protected on Control, so it is looked up by name with the Instance and
        ' NonPublic flags and set through reflection.
        Dim doubleBufferPropertyInfo As PropertyInfo = control.GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
        doubleBufferPropertyInfo.SetValue(control, enable, Nothing)
    End Sub

    Private Sub SetSortIcon(ByVal column As Integer, ByVal order As System.Windows.Forms.SortOrder)
        ListViewExtensions.SetSortIcon(Me.lv, column, order)
    End Sub

    Private Sub SetTileWidthToControlWidth()
        If loading Then Exit Sub
        Dim widthSize As Size = New Size
        ' Tiles are made 5 pixels narrower than lv's client area, so a width of 400 gives 395, and
        ' lv's current tile height is kept; lv2 gets the same size whatever its own width.
        widthSize.Width = lv.ClientSize.Width - 5
        widthSize.Height = lv.TileSize.Height
        lv.TileSize = widthSize
        lv2.TileSize = widthSize
    End Sub

    <DispId(57)> _
    Sub DeleteSelection()
        ' Deleted rows are not kept: the buffer is emptied first, so a later paste has nothing to
        ' insert. RenumberSubtitles then closes the gaps in numbering.
        lvBuffer.Items.Clear()
        lv.BeginUpdate()
        Dim item As ListViewItem
        For Each item In lv.SelectedItems
            lv.Items.Remove(item)
        Next
        lv.EndUpdate()
        RenumberSubtitles()
    End Sub

    <DispId(58)> _
    Sub CutSelection()
        ' Each selected row is cloned into lvBuffer before it is removed from lv, and the
        ' remaining rows are then renumbered.
        lvBuffer.Items.Clear()
        lvBuffer.BeginUpdate()
        lv.BeginUpdate()
        Dim item As ListViewItem
        For Each item In lv.SelectedItems
            lvBuffer.Items.Add(item.Clone)
            lv.Items.Remove(item)
        Next
        lvBuffer.EndUpdate()
        lv.EndUpdate()
        RenumberSubtitles()
    End Sub

    <DispId(59)> _
    Sub CopySelection()
        ' A selection in lv wins over one in lv2; with nothing selected in either, the buffer is
        ' left as it was rather than emptied.
        If lv.SelectedItems.Count = 0 And lv2.SelectedItems.Count = 0 Then Exit Sub
        lvBuffer.Items.Clear()
        lvBuffer.BeginUpdate()
        Dim item As ListViewItem
        If lv.SelectedItems.Count > 0 Then
            For Each item In lv.SelectedItems
                lvBuffer.Items.Add(item.Clone)
            Next
        ElseIf lv2.SelectedItems.Count > 0 Then
            For Each item In lv2.SelectedItems
                Me.lvBuffer.Items.Add(item.Clone)
            Next
        End If
        lvBuffer.EndUpdate()
    End Sub

    ''' <summary>
    ''' Inserts the buffer rows at insertionPoint in buffer order and records that index in
    ''' m_PreopInsertionPoint. Unlike PasteSelectionAtEOF it does not call RenumberSubtitles, so
    ''' pasted rows keep their copied numbers until that runs. Tile view is switched to Details for
    ''' the inserts and restored afterwards.
    ''' </summary>
    <DispId(60)> _
    Sub PasteSelection(ByVal insertionPoint As Integer)
        If BufferCanPaste = False Then Return
        m_PreopInsertionPoint = insertionPoint
        lv.BeginUpdate()
        NativeMethods.SelectAllItems(lvBuffer)
        Dim j As Integer
        Dim wasInTileMode As Boolean
        wasInTileMode = (lv.View = System.Windows.Forms.View.Tile)
        If wasInTileMode Then lv.View = System.Windows.Forms.View.Details
        ' Every column's remembered order is set to None, and no comparer stays installed, so
        ' neither the Sort call below nor the inserts reorder the rows.
        ColumnSortOrder(0) = System.Windows.Forms.SortOrder.None
        For i = 0 To ColumnSortOrder.Length - 1
            ColumnSortOrder(i) = System.Windows.Forms.SortOrder.None
        Next
        lv.ListViewItemSorter = Nothing
        lv.Sort()
        ' Inserting from the last buffer row to the first at a fixed index leaves the rows in
        ' buffer order. Example: a buffer of A, B, C pasted at 5 inserts C, then B, then A at 5,
        ' so A, B and C end up at 5, 6 and 7.
        For j = Me.lvBuffer.Items.Count - 1 To 0 Step -1
            ' A CopyItem copy is inserted rather than the buffer row, because a row already in
            ' lvBuffer cannot be added to lv as well.
            lv.Items.Insert(insertionPoint, CopyItem(lvBuffer.Items(j)))
        Next
        If wasInTileMode Then lv.View = System.Windows.Forms.View.Tile
        lv.EndUpdate()
    End Sub

    <DispId(61)> _
    Sub PasteSelectionAtEOF()
        ' Appends the buffer rows in order at the end of lv and then renumbers all of lv.
        If BufferCanPaste = False Then Return
        lv.BeginUpdate()
        NativeMethods.SelectAllItems(lvBuffer)
        Dim i As Integer
        Dim j As Integer
        j = Me.lvBuffer.Items.Count - 1
        ' An installed comparer would sort each added row in by its old number.
        lv.ListViewItemSorter = Nothing
        For i = 0 To j
            lv.Items.Add(CopyItem(lvBuffer.Items(i)))
        Next
        lv.EndUpdate()
        RenumberSubtitles()
    End Sub

    ''' <summary>
    ''' A copy of the item for lv. Mono's ListViewItem.Clone leaves the copy's subitems owned by
    ''' the original item, so lv would draw them at the original's place.
    ''' </summary>
    Private Shared Function CopyItem(ByVal item As ListViewItem) As ListViewItem
        ' Each cell is rebuilt with no owner, keeping its text, colors and font.
        Dim subItems As ListViewItem.ListViewSubItem() = item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(subItem) New ListViewItem.ListViewSubItem(Nothing, subItem.Text, subItem.ForeColor, subItem.BackColor, subItem.Font)).ToArray()
        ' The image index and the per-cell style flag carry over, so cells that Compare colored
        ' keep their own colors in the copy.
        Return New ListViewItem(subItems, item.ImageIndex) With {.UseItemStyleForSubItems = item.UseItemStyleForSubItems}
    End Function

    <DispId(62)> _
    Sub ManualRefresh()
        Refresh()
    End Sub

    ''' <summary>
    ''' Created on first use by any of the three Show methods through SetupListViewPrint and then
    ''' reused, so header text set by one call stays for the next page setup.
    ''' </summary>
    Private printer As ListViewPrinter

    <DispId(63)> _
    Sub ShowPageSetup()
        If printer Is Nothing Then SetupListViewPrint()
        printer.PageSetup()
    End Sub

    <DispId(64)> _
    Sub ShowPrintPreview(ByVal headerTitle As String)
        If printer Is Nothing Then SetupListViewPrint()
        printer.Header = headerTitle
        printer.PrintPreview()
    End Sub

    <DispId(65)> _
    Sub ShowPrintDialog(ByVal headerTitle As String)
        If printer Is Nothing Then SetupListViewPrint()
        printer.Header = headerTitle
        printer.PrintWithDialog()
    End Sub

    Private Sub SetupListViewPrint()
        ' Prints lv only. The page header, list header and cells get fixed Tahoma fonts, and the
        ' list header and cells get a one-pixel border of the color built below on every side.
        If printer Is Nothing Then printer = New ListViewPrinter
        printer.ListView = lv
        printer.IsListHeaderOnEachPage = False
        printer.AlwaysCenterListHeader = False
        printer.HeaderFormat.Font = New Font("Tahoma", 10)
        printer.HeaderFormat.BackgroundColor = Color.White
        printer.HeaderFormat.TextColor = Color.Black
        Dim borderColor As Color = Color.FromArgb(195, 195, 205)
        Dim borderWidth As Integer = 1
        With printer.ListHeaderFormat
            .TopBorderColor = borderColor
            .BottomBorderColor = borderColor
            .LeftBorderColor = borderColor
            .RightBorderColor = borderColor
            .TopBorderWidth = borderWidth
            .BottomBorderWidth = borderWidth
            .LeftBorderWidth = borderWidth
            .RightBorderWidth = borderWidth
            .Font = New Font("Tahoma", 8.25!)
        End With
        With printer.CellFormat
            .TopBorderColor = borderColor
            .BottomBorderColor = borderColor
            .LeftBorderColor = borderColor
            .RightBorderColor = borderColor
            .TopBorderWidth = borderWidth
            .BottomBorderWidth = borderWidth
            .LeftBorderWidth = borderWidth
            .RightBorderWidth = borderWidth
        End With
        printer.ListFont = New Font("Tahoma", 8.25!)
    End Sub

    ''' <summary>
    ''' Event dispatch IDs start again at 1 because the events sit on the separate source interface
    ''' named by EventsId, not on the interface of the properties.
    ''' </summary>
    <DispId(1)> Public Shadows Event Click()                                                            'FIRED
    <DispId(2)> Public Shadows Event DblClick(ByVal clickedItem As Integer)                             'FIRED
    <DispId(3)> Public Event LV1GotFocus()                                                              'FIRED
    <DispId(4)> Public Event LV2GotFocus()                                                              'FIRED
    <DispId(5)> Public Event ItemClick(ByVal index As Integer)                                          'NOT FIRED
    <DispId(6)> Public Event MouseDownRight()                                                           'FIRED
    <DispId(7)> Public Event DragDropEvent(ByVal targetIndex As Integer)                                'FIRED
    <DispId(8)> Public Event lvSelectedIndexChanged()                                                   'NOT FIRED
    <DispId(9)> Public Shadows Event KeyPress(ByVal KeyAscii As System.Int16)
    <DispId(10)> Public Shadows Event KeyDown(ByVal KeyCode As System.Int16, ByVal Shift As System.Int16) 'NOT FIRED
    <DispId(11)> Public Shadows Event KeyUp(ByVal KeyCode As System.Int16, ByVal Shift As System.Int16)   'NOT FIRED
    <DispId(12)> Public Event ControlPressed(ByVal KeyAscii As String)                                  'FIRED
    <DispId(13)> Public Event OKClicked()                                                               'FIRED
    <DispId(14)> Public Event CancelClicked()                                                           'FIRED
    <DispId(15)> Public Event EscPressed()                                                              'FIRED
    <DispId(16)> Public Event EnterPressed(ByVal index As Integer)                                      'FIRED
    <DispId(17)> Public Event SortOrderChanged(ByVal WeCanPaste As Boolean)                             'FIRED

    Private Sub lv_ItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lv.ItemSelectionChanged
        Try
            ' The label follows the selection count and is singular only for exactly one: 0 gives
            ' "0 subtitles selected", 1 gives "1 subtitle selected" and 3 gives "3 subtitles
            ' selected".
            Dim selectedText As String = " subtitles selected"
            Dim SubCount As Integer = Me.lv.SelectedItems.Count
            If SubCount = 1 Then selectedText = " subtitle selected"
            selectedText = CStr(SubCount) & selectedText
            Me.labelSubsSelected.Text = selectedText
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub lv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lv.KeyDown
        ' Enter reports the first selected row's number minus one, not its position, so after a
        ' column sort it still names the subtitle. Ctrl with A, C, O, P, V or X raises
        ' ControlPressed with the key's name, for example "C", and suppresses the key so no
        ' KeyPress follows.
        If e.KeyCode = Keys.Enter AndAlso Me.lv.SelectedItems.Count > 0 Then
            Dim index As Integer = CInt(Me.lv.SelectedItems(0).Text) - 1
            RaiseEvent EnterPressed(index)
        End If
        If e.Control = True Then
            'Catch CTRL-A+C+O+P+V+X keys necessary for accelerators
            Select Case e.KeyCode
                Case Keys.A, Keys.C, Keys.O, Keys.P, Keys.V, Keys.X
                    RaiseEvent ControlPressed(e.KeyCode.ToString)
                    'Mark SuppressKeyPress so KeyPress isn't fired.
                    e.Handled = True
                    e.SuppressKeyPress = True
            End Select
        End If
    End Sub

    Private Sub lv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lv.KeyPress
        ' Escape typed in lv raises EscPressed.
        If Asc(e.KeyChar) = 27 Then
            RaiseEvent EscPressed()
        End If
    End Sub

    Private Sub lv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.Click
        RaiseEvent Click()
    End Sub

    ''' <summary>
    ''' Resizing lv fits the tile width of both lists to lv's new client width.
    ''' </summary>
    Private Sub lv_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.ClientSizeChanged
        SetTileWidthToControlWidth()
    End Sub

    Private Sub lv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.DoubleClick
        ' Like Enter, reports the first selected row's number minus one, so "0004" gives 3; it
        ' needs a selected row, since SelectedItems(0) throws on an empty selection.
        Dim indx As Integer = CInt(lv.SelectedItems(0).Text) - 1
        RaiseEvent DblClick(indx)
    End Sub

    Private Sub lv_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.GotFocus
        ' Focusing one list clears the other's selection, so a selection shows in only one list at
        ' a time; lv2_GotFocus does the reverse.
        RaiseEvent LV1GotFocus()
        Me.SelectNone2()
    End Sub

    Private Sub lv_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.DragLeave
        ' Index -1 hides the insertion mark when the drag leaves lv.
        lv.InsertionMark.Index = -1
    End Sub

    Private Sub lv_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lv.DragOver
        ' Drag coordinates arrive in screen space and are turned into lv client coordinates. The
        ' mark goes after the nearest row when the pointer is below that row's middle: with a row
        ' top of 40 and a height of 20, Y 51 marks after and Y 50 before. With no nearest row the
        ' index is -1 and the mark is hidden.
        Dim targetPoint As Point = lv.PointToClient(New Point(e.X, e.Y))
        Dim targetIndex As Integer = lv.InsertionMark.NearestIndex(targetPoint)
        If targetIndex > -1 Then
            Dim targetRect As Rectangle = lv.GetItemRect(targetIndex)
            If targetPoint.Y > targetRect.Top + (targetRect.Height / 2) Then
                lv.InsertionMark.AppearsAfterItem = True
            Else
                lv.InsertionMark.AppearsAfterItem = False
            End If
        End If
        lv.InsertionMark.Index = targetIndex
    End Sub

    Private Sub lv_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lv.DragEnter
        ' Accepts only data stored under the ListViewItem array format name that lv2_ItemDrag
        ' uses, and only as a move.
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem()") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lv_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lv.DragDrop

        Dim insertionPoint As Integer
        ' -1 means no mark was shown, so the drop is ignored; a mark drawn after a row moves the
        ' insertion point one past that row.
        insertionPoint = lv.InsertionMark.Index

        If insertionPoint = -1 Then
            Exit Sub
        End If

        If lv.InsertionMark.AppearsAfterItem Then
            insertionPoint += 1
        End If

        Dim itemsToMove As ListViewItem()
        itemsToMove = CType(e.Data.GetData("System.Windows.Forms.ListViewItem()"), ListViewItem())

        Dim i As Integer
        i = itemsToMove.Length - 1

        Dim wasInTileMode As Boolean
        wasInTileMode = (lv.View = System.Windows.Forms.View.Tile)
        ' Tile view is switched to Details for the inserts and restored only after
        ' RenumberSubtitles.
        If wasInTileMode Then lv.View = System.Windows.Forms.View.Details

        lv.BeginUpdate()

        lvBuffer.Items.Clear()
        lvBuffer.BeginUpdate()

        ' An installed comparer would sort each inserted row in by its old number.
        lv.ListViewItemSorter = Nothing
        ' The For Each walks the dragged rows forward while i counts down from the last, so each
        ' step inserts a different row at the fixed point, last first, and the rows land in drag
        ' order. lvBuffer gets clones in forward order, so a later paste repeats the drop.
        For Each itm As ListViewItem In itemsToMove
            lv.Items.Insert(insertionPoint, CopyItem(itemsToMove(i)))
            i -= 1
            lvBuffer.Items.Add(itm.Clone)
        Next

        lv.EndUpdate()

        lvBuffer.EndUpdate()

        ' Raised with the insertion point before renumbering, so handlers see the rows already
        ' inserted but their numbers not yet rewritten.
        RaiseEvent DragDropEvent(insertionPoint)

        RenumberSubtitles()

        If wasInTileMode Then lv.View = System.Windows.Forms.View.Tile

    End Sub

    '################ MAIN UNSORTED EVENTS PART ##################
    Private Sub lv_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lv.ColumnClick
        ' Each click advances the column's stored order by one: None goes to Ascending, Ascending
        ' to Descending, and Descending wraps back to Ascending, so clicking never returns to
        ' None. Installing the comparer sorts lv at once, and the header arrow then moves to this
        ' column.
        currentSortedColumn = e.Column
        ColumnSortOrder(e.Column) += 1
        If ColumnSortOrder(e.Column) > SortOrder.Descending Then ColumnSortOrder(e.Column) = System.Windows.Forms.SortOrder.Ascending
        currentSortedColumnOrder = ColumnSortOrder(e.Column)
        ' True only when column 0 ends up ascending, the one order in which row places match
        ' numbers; SortOrderChanged passes it on, and RenumberSubtitles reads it.
        Me.m_SortedByNumberAscending = (e.Column = 0) AndAlso ColumnSortOrder(e.Column) = System.Windows.Forms.SortOrder.Ascending
        RaiseEvent SortOrderChanged(m_SortedByNumberAscending)
        lv.ListViewItemSorter = New ListViewItemComparer(e.Column, ColumnSortOrder(e.Column))
        SetSortIcon(e.Column, ColumnSortOrder(e.Column))
    End Sub

    Private Sub lv_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lv.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Only the right button raises MouseDownRight.
            RaiseEvent MouseDownRight()
        End If
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged

    End Sub

    Private Sub lv2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv2.Click

    End Sub

    Private Sub lv2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv2.GotFocus
        RaiseEvent LV2GotFocus()
        Me.SelectNone()
    End Sub

    Private Sub lv2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lv2.ItemDrag
        ' Collects lv2's selected rows into an array and starts a move drag under the type-name
        ' format that lv_DragEnter accepts; lv_DragDrop inserts copies of these rows.
        Dim itemCount As Integer = 0
        Dim itemsToMove(lv2.SelectedItems.Count - 1) As ListViewItem
        For Each item As ListViewItem In lv2.SelectedItems
            itemsToMove(itemCount) = item
            itemCount = itemCount + 1
        Next
        lv2.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem()", itemsToMove), DragDropEffects.Move)
    End Sub

    <DispId(66)> _
    Sub SelectItemNative(ByVal index As Integer)
        ' Sets the selected state on one row through the native message and leaves other
        ' selections as they are.
        NativeMethods.SelectOneItem(Me.lv, index)
    End Sub

    <DispId(67)> _
    Sub SelectItem(ByVal index As Integer)
        ' The managed route gives the row focus first and then selection; with MultiSelect on,
        ' earlier selections remain.
        Me.lv.Items(index).Focused = True
        Me.lv.Items(index).Selected = True
    End Sub

    <DispId(68)> _
    Sub EnsureVisible(ByVal index As Integer)
        Me.lv.EnsureVisible(index)
    End Sub

    <DispId(69)> _
    Sub SetFocusToList1()
        Me.lv.Focus()
    End Sub

    <DispId(70)> _
    Sub SetFocusToList2()
        Me.lv2.Focus()
    End Sub

    ''' <summary>
    ''' The OK and Cancel buttons only forward their clicks as COM events.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        RaiseEvent OKClicked()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent CancelClicked()
    End Sub

    ''' <summary>
    ''' First puts the rows back in number order when another sort shows them, then rewrites
    ''' each number from its position.
    ''' For example, rows 0 to 2 become "0001", "0002", "0003"; past 9999 the format widens to
    ''' "10000". After that it re-applies the user's column sort. An order of None on that
    ''' column leaves the rows in number order.
    ''' </summary>
    <DispId(71)> _
    Sub RenumberSubtitles()
        ' Column 0 is stored as Ascending, so the next click on the number column moves it to
        ' Descending.
        ColumnSortOrder(0) = System.Windows.Forms.SortOrder.Ascending
        ' When the list is sorted by another column or by number descending, sorting on the
        ' old numbers before renumbering puts the rows back in number order without reordering
        ' what is left. Sorted by number ascending, each row's place is already its order, and
        ' rows dropped or pasted there keep the place they were given.
        If Not m_SortedByNumberAscending Then lv.ListViewItemSorter = New ListViewItemComparer(0, SortOrder.Ascending)
        lv.BeginUpdate()
        For i = 0 To lv.Items.Count - 1
            lv.Items(i).Text = Format(i + 1, "0000")
        Next
        lv.EndUpdate()
        ' Nothing is re-applied when the last clicked column was 0: the rows stay in ascending
        ' number order even if that click had chosen descending, which matches ColumnSortOrder(0)
        ' set above.
        If Not currentSortedColumn = 0 Then
            If currentSortedColumnOrder = SortOrder.Ascending Then
                lv.ListViewItemSorter = New ListViewItemComparer(currentSortedColumn, SortOrder.Ascending)
            ElseIf currentSortedColumnOrder = SortOrder.Descending Then
                lv.ListViewItemSorter = New ListViewItemComparer(currentSortedColumn, SortOrder.Descending)
            End If
        End If
    End Sub

    Private Function Convert(ByVal text() As String, ByVal encoding As Integer, Optional ByVal DoNotConvertLastItem As Boolean = True) As String()
        Dim i As Integer
        ' Converts each non-null element in place except, by default, the last one: a 12-element
        ' row converts elements 0 to 10 and leaves 11 as passed. The same array is returned.
        For i = 0 To text.Length - 1
            If DoNotConvertLastItem = True And i = text.Length - 1 Then
                Exit For
            Else
                If Not text(i) Is Nothing Then
                    text(i) = GetTextFromCharset(text(i), encoding)
                End If
            End If
        Next
        Return text
    End Function

    Private Function GetTextFromCharset(ByVal text As String, ByVal encoding As Integer) As String
        ' The charset number is first mapped to a code page, for example 134 to 936. The text is
        ' encoded with the system's default ANSI code page from GetEncoding(0), and those bytes
        ' are decoded with the target code page, which reinterprets text that was read as ANSI. An
        ' unlisted charset maps to 0, so both steps use the default page.
        encoding = CharsetToCodepage(encoding)
        Dim ANSIEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(0)
        'convert text from ansi codepage
        Dim ansiBytes As Byte() = ANSIEncoding.GetBytes(text)
        'convert text to unicode
        Dim charsetEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(encoding)
        Return charsetEncoding.GetString(ansiBytes)
    End Function

    <DispId(72)> _
    Function ConvertToUnicode(ByVal text As String, ByVal encoding As Integer) As String
        Return GetTextFromCharset(text, encoding)
    End Function

    Private Function CharsetToCodepage(ByVal charset As Integer) As Integer
        ' A charset that is not listed falls out of the Select without a Return, so the function
        ' returns 0, which GetTextFromCharset then hands to GetEncoding as the default ANSI page.
        Select Case charset
            Case CHARSET_WESTERN
                Return 1252
            Case CHARSET_JAPANESE
                Return 932
            Case CHARSET_KOREAN
                Return 949
            Case CHARSET_JOHAB
                Return 1361
            Case CHARSET_CHINESE_SIMPLIFIED
                Return 936
            Case CHARSET_CHINESE_TRADITIONAL
                Return 950
            Case CHARSET_GREEK
                Return 1253
            Case CHARSET_TURKISH
                Return 1254
            Case CHARSET_VIETNAMESE
                Return 1258
            Case CHARSET_HEBREW
                Return 1255
            Case CHARSET_ARABIC
                Return 1256
            Case CHARSET_BALTIC
                Return 1257
            Case CHARSET_CYRILLIC
                Return 1251
            Case CHARSET_THAI
                Return 874
            Case CHARSET_CENTRAL_EUROPEAN
                Return 1250
        End Select
    End Function

    Private Sub SetTileItemHeight()
        ' Measures one line of a fixed sample in lv's font, and CInt rounds it to the nearest
        ' integer, so 13.6 becomes 14, which times the default 4 gives 56. lv's tile width is
        ' kept, both lists get the same size, and both repaint.
        Dim s As SizeF = MeasureString("A piece of string", lv.Font)
        Dim tileItemHeight As Integer = CInt(s.Height)
        Dim itemSize As Size = New Size
        itemSize.Width = lv.TileSize.Width
        itemSize.Height = (tileItemHeight * m_TileItemHeight)
        lv.BeginUpdate()
        lv.TileSize = itemSize
        lv.EndUpdate()
        lv2.BeginUpdate()
        lv2.TileSize = itemSize
        lv2.EndUpdate()
        lv.Refresh()
        lv2.Refresh()
    End Sub

    Private Function MeasureString(ByVal szText As String, ByVal f As Font) As SizeF
        ' Measures on a Graphics made from this control's window handle with no practical width
        ' limit, so the one-line sample is measured unwrapped; the Graphics and the format are
        ' both disposed before returning.
        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
        Dim sf As StringFormat = StringFormat.GenericTypographic
        sf.FormatFlags = StringFormatFlags.FitBlackBox Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
        Dim retSize As SizeF = g.MeasureString(szText, f, Integer.MaxValue, sf)
        g.Dispose()
        sf.Dispose()
        Return retSize
    End Function

    <DispId(73)> _
    Public Sub KillMe()
        ' Lets a COM client dispose the control explicitly.
        Dispose()
    End Sub

    <DispId(74)> _
    Public Sub SaveListView(Optional attribs As Boolean = True)
        ' The attribs argument is overwritten by the filter the user picks, and only the second
        ' filter writes attributes. Only selected rows are saved, in SelectedIndexes order, to a
        ' UTF-16 file that replaces any existing one.
        Dim fd As SaveFileDialog = New SaveFileDialog()
        With fd
            .Title = "Save Selected Subtitles"
            .Filter = "Text files (*.txt)|*.txt|Text files with attributes (*.txt)|*.txt"
            .FileName = ""
        End With
        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim SelectedIndexes As Integer() = Me.SelectedIndexes
            Dim SB As New StringBuilder
            Dim i As Integer
            Cursor.Current = Cursors.WaitCursor
            attribs = (fd.FilterIndex = 2)
            ' Each row writes its number, a tab and cell 2 on one line, then cell 1 on the next;
            ' with attributes a third line holds cells 3 to 7 after labels. One blank line
            ' separates rows in both formats, and with attributes the last line has no trailing
            ' line break.
            For i = 0 To SelectedIndexes.Length - 1
                SB.Append(lv.Items(SelectedIndexes(i)).Text + vbTab)
                SB.AppendLine(lv.Items(SelectedIndexes(i)).SubItems(2).Text)
                SB.AppendLine(lv.Items(SelectedIndexes(i)).SubItems(1).Text)
                If attribs Then
                    SB.Append("Align: " & lv.Items(SelectedIndexes(i)).SubItems(3).Text + vbTab)
                    SB.Append("Italics: " & lv.Items(SelectedIndexes(i)).SubItems(4).Text + vbTab)
                    SB.Append("Outline: " & lv.Items(SelectedIndexes(i)).SubItems(5).Text + vbTab)
                    SB.Append("Row: " & lv.Items(SelectedIndexes(i)).SubItems(6).Text + vbTab)
                    SB.Append("Comments: " & lv.Items(SelectedIndexes(i)).SubItems(7).Text)
                End If
                If Not i = SelectedIndexes.Length - 1 Then
                    SB.AppendLine()
                    If attribs Then SB.AppendLine()
                End If
            Next
            Using sw As New System.IO.StreamWriter(fd.FileName, False, System.Text.Encoding.Unicode)
                sw.Write(SB.ToString)
                sw.Close()
            End Using
            Cursor.Current = Cursors.Default
        End If
        fd.Dispose()
        fd = Nothing
    End Sub

    <DispId(75)> _
    Public Sub ClearColoring()
        Dim i As Integer
        For Each itm As ListViewItem In lv.Items
            Dim j As Integer = 0
            ' i and j track the For Each positions, so each cell is reached by index. Turning off
            ' the item style lets per-cell colors show, and every cell is reset to black on white,
            ' including cells that Compare never marked.
            lv.Items(i).UseItemStyleForSubItems = False
            For Each subitm As ListViewItem.ListViewSubItem In itm.SubItems
                lv.Items(i).SubItems(j).BackColor = Color.White
                lv.Items(i).SubItems(j).ForeColor = Color.Black
                j = j + 1
            Next
            i += 1
        Next
    End Sub

    <DispId(76)> _
    Public Function Compare(ByRef totalDiffs As Integer) As Integer()
        ' Returns Nothing and leaves totalDiffs unchanged when either list is empty. Rows are
        ' compared by position up to the shorter list and cells by column index, so lv2's row at
        ' the same position needs at least as many cells as lv's. Each differing cell is painted
        ' white on red in both lists and adds its row index once, so a row with three differing
        ' cells appears three times and totalDiffs counts cells, not rows. Marks from an earlier
        ' call stay until ClearColoring.
        If lv.Items.Count = 0 Or lv2.Items.Count = 0 Then Return Nothing
        Dim i As Integer
        Dim k As Integer = 0
        Dim diffArray As New List(Of Integer)
        For Each itm As ListViewItem In lv.Items
            If (i <= (lv2.Items.Count - 1)) Then
                lv.Items(i).UseItemStyleForSubItems = False
                lv2.Items(i).UseItemStyleForSubItems = False
                k = 0
                For Each subitm As ListViewItem.ListViewSubItem In itm.SubItems
                    If Not subitm.Text = lv2.Items(i).SubItems(k).Text Then
                        lv.Items(i).SubItems(k).BackColor = Color.Red
                        lv.Items(i).SubItems(k).ForeColor = Color.White
                        lv2.Items(i).SubItems(k).BackColor = Color.Red
                        lv2.Items(i).SubItems(k).ForeColor = Color.White
                        diffArray.Add(i)
                    End If
                    k += 1
                Next
                i += 1
            End If
        Next
        totalDiffs = diffArray.Count
        ' lv scrolls so the first differing row is at the top.
        If totalDiffs > 0 Then lv.TopItem = lv.Items(diffArray(0))
        Return diffArray.ToArray
    End Function

    <DispId(77)> _
    Property SyncEnabled As Boolean
        Get
            Return m_syncEnabled
        End Get
        Set(ByVal value As Boolean)
            m_syncEnabled = value
        End Set
    End Property

    Private Sub lv_Scroll(sender As Object, e As EventArgs) Handles lv.Scroll
        ' Aligns lv2's top row with lv's, clamped to lv2's last row: if lv shows row 120 at the
        ' top and lv2 holds 100 rows, row 99 goes to lv2's top. Nothing happens while lv2 is
        ' hidden, either list is empty or sync is off.
        If Not lv2.Visible Then Return
        If lv.Items.Count = 0 Or lv2.Items.Count = 0 Then Return
        If m_syncEnabled Then
            lv2.TopItem = lv2.Items(Math.Min(lv.TopItem.Index, lv2.Items.Count - 1))
        End If
    End Sub

    Private Sub lv2_Scroll(sender As Object, e As EventArgs) Handles lv2.Scroll
        ' Mirror of lv_Scroll from lv2 to lv; it checks lv2's visibility, not lv's.
        If Not lv2.Visible Then Return
        If lv.Items.Count = 0 Or lv2.Items.Count = 0 Then Return
        If m_syncEnabled Then
            lv.TopItem = lv.Items(Math.Min(lv2.TopItem.Index, lv.Items.Count - 1))
        End If
    End Sub

    Private Sub SyncLists(ByVal sender As ListView)
        ' Copies the sender's top row index to the other list, clamped to that list's last row;
        ' the sender is told apart by its Name, so any list not named "lv2" drives lv2.
        If lv.Items.Count > 0 AndAlso lv2.Items.Count > 0 Then
            Dim index As Integer = sender.TopItem.Index
            Dim thisItem As ListViewItem
            If sender.Name = "lv2" Then
                thisItem = lv.Items(Math.Min(index, lv.Items.Count - 1))
                lv.TopItem = thisItem
            Else
                thisItem = lv2.Items(Math.Min(index, lv2.Items.Count - 1))
                lv2.TopItem = thisItem
            End If
        End If
    End Sub

    Private Sub lv_SelectedIndexChanged_1(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Wraps the list view's LVM_SETITEMSTATE message. Only the state and stateMask fields of
    ''' LVITEM are filled, and wParam carries the item index, where -1 applies the change to every
    ''' item. Mask 2 is the selected-state bit, so a value of 2 selects and 0 deselects.
    ''' </summary>
    Public Class NativeMethods

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
        Structure LVITEM

            ''' <summary>
            ''' Field order and types follow the native LVITEM layout, and the struct is passed by
            ''' reference, so its address goes out as lParam.
            ''' </summary>
            Public mask As Integer
            Public iItem As Integer
            Public iSubItem As Integer
            Public state As Integer
            Public stateMask As Integer
            <MarshalAs(UnmanagedType.LPTStr)>
            Public pszText As String
            Public cchTextMax As Integer
            Public iImage As Integer
            Public lParam As IntPtr
            Public iIndent As Integer
            Public iGroupId As Integer
            Public cColumns As Integer
            Public puColumns As IntPtr

        End Structure

        <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)>
        Public Shared Function SendMessageLVItem(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByRef lvi As LVITEM) As IntPtr : End Function

        Const LVM_FIRST As Integer = &H1000
        ''' <summary>
        ''' 0x1000 + 43, the list view message that changes item states.
        ''' </summary>
        Const LVM_SETITEMSTATE As Integer = LVM_FIRST + 43

        Public Shared Sub SelectAllItems(ByVal list As ListView)
            SetItemState(list, -1, 2, 2)
        End Sub

        Public Shared Sub SelectOneItem(ByVal list As ListView, ByVal itemIndex As Integer)
            SetItemState(list, itemIndex, 2, 2)
        End Sub

        Public Shared Sub DeselectAllItems(ByVal list As ListView)
            SetItemState(list, -1, 2, 0)
        End Sub

        Public Shared Sub SetItemState(ByVal list As ListView, ByVal itemIndex As Integer, ByVal mask As Integer, ByVal value As Integer)
            Dim lvItem As New LVITEM
            lvItem.stateMask = mask
            lvItem.state = value
            SendMessageLVItem(list.Handle, LVM_SETITEMSTATE, itemIndex, lvItem)
        End Sub
    End Class

    'SORT LISTVIEW COLUMNS BY CLICK
    Public Class ListViewExtensions

        ' Sub to assist display of sort icon
        <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
        Public Shared Function SendMessage(hWnd As System.IntPtr, msg As Int32, wParam As System.IntPtr, lParam As System.IntPtr) As System.IntPtr : End Function

        <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
        Public Shared Function SendMessage(hWnd As System.IntPtr, msg As Int32, wParam As System.IntPtr, ByRef lParam As HDITEM) As System.IntPtr : End Function

        <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
        Public Structure HDITEM

            Public mask As Masker
            Public cxy As Int32
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)>
            Public pszText As String
            Public hbm As System.IntPtr
            Public cchTextMax As Int32
            Public fmt As Formatter
            Public lParam As System.IntPtr
            ' _WIN32_IE >= 0x0300 
            Public iImage As Int32
            Public iOrder As Int32
            ' _WIN32_IE >= 0x0500
            Public type As UInt32
            Public pvFilter As System.IntPtr
            ' _WIN32_WINNT >= 0x0600
            Public state As UInt32

            <System.Flags()>
            Public Enum Masker As Integer
                ''' <summary>
                ''' Only the format field is requested, so HDM_GETITEM fills fmt and the other
                ''' fields play no part.
                ''' </summary>
                Format = &H4 ' HDI_FORMAT
            End Enum

            <System.Flags()>
            Public Enum Formatter As Integer
                ''' <summary>
                ''' Header format bits 0x200 and 0x400 draw the down and up sort arrows.
                ''' </summary>
                SortDown = 512
                SortUp = 1024
            End Enum

        End Structure

        Public Const LVM_FIRST As Int32 = &H1000
        Public Const LVM_GETHEADER As Int32 = LVM_FIRST + 31
        Public Const HDM_FIRST As Int32 = &H1200
        Public Const HDM_GETITEM As Int32 = HDM_FIRST + 11
        Public Const HDM_SETITEM As Int32 = HDM_FIRST + 12

        Private Sub New()
            ' no instances allowed, just use shared members
        End Sub

        ''' <summary>
        ''' Gets lv's header control, then for every column reads its format with HDM_GETITEM. It
        ''' sets the up arrow for ascending or the down arrow for descending on the chosen column
        ''' while clearing the opposite one, clears both on all other columns or for None, and
        ''' writes the format back. A zero reply from either message throws Win32Exception with the
        ''' last error code, since SetLastError is on.
        ''' </summary>
        Public Shared Sub SetSortIcon(ByVal listViewControl As ListView, ByVal columnIndex As Integer, ByVal order As System.Windows.Forms.SortOrder)

            Dim columnHeader As IntPtr = SendMessage(listViewControl.Handle, LVM_GETHEADER, System.IntPtr.Zero, System.IntPtr.Zero)

            For columnNumber As Integer = 0 To listViewControl.Columns.Count - 1

                ' The column number travels as wParam, which is why it is wrapped in an IntPtr.
                Dim columnPtr As IntPtr = New IntPtr(columnNumber)

                Dim item As New HDITEM()
                item.mask = HDITEM.Masker.Format

                If SendMessage(columnHeader, HDM_GETITEM, columnPtr, item) = IntPtr.Zero Then
                    Throw New Win32Exception()
                End If

                If order <> System.Windows.Forms.SortOrder.None AndAlso columnNumber = columnIndex Then
                    Select Case order
                        Case SortOrder.Ascending
                            item.fmt = item.fmt And Not HDITEM.Formatter.SortDown
                            item.fmt = item.fmt Or HDITEM.Formatter.SortUp
                        Case SortOrder.Descending
                            item.fmt = item.fmt And Not HDITEM.Formatter.SortUp
                            item.fmt = item.fmt Or HDITEM.Formatter.SortDown
                    End Select
                Else
                    ' Not binds tighter than And, so this masks out both arrow bits and keeps
                    ' every other format bit.
                    item.fmt = item.fmt And Not HDITEM.Formatter.SortDown And Not HDITEM.Formatter.SortUp
                End If

                If SendMessage(columnHeader, HDM_SETITEM, columnPtr, item) = IntPtr.Zero Then
                    Throw New Win32Exception()
                End If

            Next columnNumber

        End Sub

    End Class

    ''' <summary>
    ''' Column sort for lv. A pair is compared as numbers when both texts pass IsNumeric, and
    ''' numbers compare as Single, so "9" sorts before "10". Text compares with String.Compare,
    ''' where "10" sorts before "9".
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Column and direction are fixed for the comparer's lifetime; lv_ColumnClick and
        ''' RenumberSubtitles install a new comparer for every change.
        ''' </summary>
        Private col As Integer
        Private sortOrder As System.Windows.Forms.SortOrder

        Public Sub New(ByVal column As Integer, ByVal order As System.Windows.Forms.SortOrder)
            col = column
            sortOrder = order
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim output As Integer
            Dim columnText As String = DirectCast(x, ListViewItem).SubItems(col).Text
            Dim isNumber As Boolean = IsNumeric(columnText) AndAlso IsNumeric(DirectCast(y, ListViewItem).SubItems(col).Text)
            ' Column 6 is always compared as text, even when both cells are numeric, so "10" sorts
            ' before "9" there.
            If col = 6 Then isNumber = False
            Try
                ' Descending swaps the operands rather than negating the result; for example,
                ' ascending "2.5" against "10" compares 2.5 with 10 and gives a negative result.
                If sortOrder = System.Windows.Forms.SortOrder.Ascending Then
                    If Not isNumber Then
                        output = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
                    Else
                        Dim xFloat As Single = CSng(DirectCast(x, ListViewItem).SubItems(col).Text)
                        Dim yFloat As Single = CSng(DirectCast(y, ListViewItem).SubItems(col).Text)
                        output = xFloat.CompareTo(yFloat)
                    End If
                ElseIf Not isNumber Then
                    output = String.Compare(DirectCast(y, ListViewItem).SubItems(col).Text, DirectCast(x, ListViewItem).SubItems(col).Text)
                Else
                    Dim xFloat As Single = CSng(DirectCast(x, ListViewItem).SubItems(col).Text)
                    Dim yFloat As Single = CSng(DirectCast(y, ListViewItem).SubItems(col).Text)
                    output = yFloat.CompareTo(xFloat)
                End If
            Catch ex As System.Exception
            End Try
            ' An exception inside the Try leaves output at 0, so the pair counts as equal.
            Return output
        End Function
    End Class

End Class
