' Stand-in for BrightIdeasSoftware.ListViewPrinter from the ObjectListView library, which NuGet
' doesn't serve here. Only what InteropListView calls: a PrintDocument that prints a title and
' a ListView's visible columns and rows, page by page, with a page setup, preview and print dialog.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
''' How one block of the page is drawn: the title, the column header row or a cell.
''' </summary>
Public Class PrintFormat
    Public Font As Font
    Public BackgroundColor As Color = Color.Empty
    Public TextColor As Color = Color.Black
    Public TopBorderColor, BottomBorderColor, LeftBorderColor, RightBorderColor As Color
    Public TopBorderWidth, BottomBorderWidth, LeftBorderWidth, RightBorderWidth As Single
End Class

''' <summary>
''' The library's ListViewPrinter also offers a footer, a watermark and printing only the selected
''' rows; this stub prints just the title and every row of the visible columns.
''' </summary>
Public Class ListViewPrinter
    Inherits PrintDocument

    Public ListView As ListView
    Public Header As String
    Public IsListHeaderOnEachPage As Boolean
    Public AlwaysCenterListHeader As Boolean
    Public ListFont As Font
    Public ReadOnly HeaderFormat As New PrintFormat
    Public ReadOnly ListHeaderFormat As New PrintFormat
    Public ReadOnly CellFormat As New PrintFormat

    Private nextRow As Integer

    Public Sub PageSetup()
        Using dialog As New PageSetupDialog With {.Document = Me}
            dialog.ShowDialog()
        End Using
    End Sub

    Public Sub PrintPreview()
        ' Mono's preview and print dialog each keep the print controller that the other set.
        PrintController = New StandardPrintController()
        Using dialog As New PrintPreviewDialog With {.Document = Me}
            dialog.ShowDialog()
        End Using
    End Sub

    Public Sub PrintWithDialog()
        PrintController = New StandardPrintController()
        Using dialog As New PrintDialog With {.Document = Me}
            If dialog.ShowDialog() = DialogResult.OK Then Print()
        End Using
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        nextRow = 0
    End Sub

    Protected Overrides Sub OnQueryPageSettings(ByVal e As QueryPageSettingsEventArgs)
        MyBase.OnQueryPageSettings(e)
        ' Mono's preview draws each page on its paper upright, so a landscape page is previewed
        ' on paper turned by hand.
        If PrintController.IsPreview AndAlso e.PageSettings.Landscape Then
            Dim paper As PaperSize = e.PageSettings.PaperSize
            e.PageSettings.PaperSize = New PaperSize(paper.PaperName, paper.Height, paper.Width)
            e.PageSettings.Landscape = False
        End If
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        Dim bounds As RectangleF = e.MarginBounds
        If Not PrintController.IsPreview Then
            ' On a printer Mono places text in points whatever the page unit, so the page is
            ' drawn in points there; the margins come in hundredths of an inch.
            e.Graphics.PageUnit = GraphicsUnit.Point
            bounds = New RectangleF(bounds.X * 0.72F, bounds.Y * 0.72F, bounds.Width * 0.72F, bounds.Height * 0.72F)
        End If
        Dim y As Single = bounds.Top
        If Not String.IsNullOrEmpty(Header) Then
            y += DrawBlock(e.Graphics, Header, HeaderFormat, HeaderFormat.Font, bounds.Left, y, bounds.Width, StringAlignment.Near)
        End If

        Dim columns As New List(Of ColumnHeader)
        Dim totalWidth As Single = 0
        For Each column As ColumnHeader In ListView.Columns
            If column.Width > 0 Then
                columns.Add(column)
                totalWidth += column.Width
            End If
        Next
        columns.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        Dim scale As Single = Math.Min(1.0F, bounds.Width / Math.Max(totalWidth, 1.0F))

        If nextRow = 0 OrElse IsListHeaderOnEachPage Then
            y += DrawRow(e.Graphics, columns, scale, bounds.Left, y, ListHeaderFormat, ListHeaderFormat.Font, Nothing)
        End If

        Dim rowFont As Font = If(ListFont, ListView.Font)
        Dim rowHeight As Single = BlockHeight(e.Graphics, CellFormat, rowFont)
        Dim firstRow As Integer = nextRow
        While nextRow < ListView.Items.Count AndAlso y + rowHeight <= bounds.Bottom
            y += DrawRow(e.Graphics, columns, scale, bounds.Left, y, CellFormat, rowFont, ListView.Items(nextRow))
            nextRow += 1
        End While
        e.HasMorePages = nextRow < ListView.Items.Count AndAlso nextRow > firstRow
    End Sub

    ''' <summary>
    ''' Draws the column header row when item is Nothing, else the item's cells. Returns the
    ''' height drawn.
    ''' </summary>
    Private Function DrawRow(ByVal g As Graphics, ByVal columns As List(Of ColumnHeader), ByVal scale As Single, ByVal x As Single, ByVal y As Single, ByVal format As PrintFormat, ByVal font As Font, ByVal item As ListViewItem) As Single
        Dim height As Single = 0
        For Each column As ColumnHeader In columns
            Dim text As String = column.Text
            Dim alignment As StringAlignment = ToStringAlignment(column.TextAlign)
            If item Is Nothing Then
                If AlwaysCenterListHeader Then alignment = StringAlignment.Center
            Else
                text = If(column.Index < item.SubItems.Count, item.SubItems(column.Index).Text, "")
            End If
            height = DrawBlock(g, text, format, font, x, y, column.Width * scale, alignment)
            x += column.Width * scale
        Next
        Return height
    End Function

    Private Function DrawBlock(ByVal g As Graphics, ByVal text As String, ByVal format As PrintFormat, ByVal font As Font, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal alignment As StringAlignment) As Single
        font = If(font, If(ListFont, ListView.Font))
        Dim box As New RectangleF(x, y, width, BlockHeight(g, format, font))
        If Not format.BackgroundColor.IsEmpty Then
            Using brush As New SolidBrush(format.BackgroundColor)
                g.FillRectangle(brush, box)
            End Using
        End If
        Using brush As New SolidBrush(format.TextColor), layout As New StringFormat With {.Alignment = alignment, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
            g.DrawString(text, font, brush, box, layout)
        End Using
        DrawBorder(g, format.TopBorderColor, format.TopBorderWidth, box.Left, box.Top, box.Right, box.Top)
        DrawBorder(g, format.BottomBorderColor, format.BottomBorderWidth, box.Left, box.Bottom, box.Right, box.Bottom)
        DrawBorder(g, format.LeftBorderColor, format.LeftBorderWidth, box.Left, box.Top, box.Left, box.Bottom)
        DrawBorder(g, format.RightBorderColor, format.RightBorderWidth, box.Right, box.Top, box.Right, box.Bottom)
        Return box.Height
    End Function

    Private Shared Function BlockHeight(ByVal g As Graphics, ByVal format As PrintFormat, ByVal font As Font) As Single
        Return font.GetHeight(g) + 2 + format.TopBorderWidth + format.BottomBorderWidth
    End Function

    Private Shared Sub DrawBorder(ByVal g As Graphics, ByVal color As Color, ByVal width As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        If width <= 0 Then Return
        Using pen As New Pen(color, width)
            g.DrawLine(pen, x1, y1, x2, y2)
        End Using
    End Sub

    Private Shared Function ToStringAlignment(ByVal textAlign As HorizontalAlignment) As StringAlignment
        Select Case textAlign
            Case HorizontalAlignment.Center
                Return StringAlignment.Center
            Case HorizontalAlignment.Right
                Return StringAlignment.Far
        End Select
        Return StringAlignment.Near
    End Function

End Class
