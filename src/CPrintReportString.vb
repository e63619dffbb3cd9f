Imports System.Drawing.Printing

''' <summary>
''' Prints a ListView as a text report in a monospace font: the title, the column header line and
''' the chosen columns at fixed character widths, shown in a print preview.
''' </summary>
Public Class CPrintReportString

    Public Enum PrintPreview
        Preview
    End Enum

    Public Enum Align
        Left
    End Enum

    ' The value is the number of characters that fit across the page.
    Public Enum CharsPerLine
        CPL80 = 80
    End Enum

    Public Enum PrintOrientation
        Portrait
    End Enum

    ' The value is added to the standard margin of one inch, in hundredths of an inch.
    Public Enum MarginExtender
        None = 0
        FiveOneHunderdthsInch = 5
        OneHalfInch = 50
    End Enum

    ''' <summary>
    ''' One printed column: the list column it shows, the characters of data per line (longer text
    ''' runs on in the next line) and the characters it takes on the page.
    ''' </summary>
    Public Class PrintStructureListView
        Public Column As Integer
        Public NumberDataColumnChars As Integer
        Public Alignment As Align
        Public PrintColumnWidth As Integer
    End Class

    Public Class PrintListViewCollection
        Inherits List(Of PrintStructureListView)
    End Class

    Public Class PrintOptions
        Public CharsPerLine As CPrintReportString.CharsPerLine
        Public ColHdr1 As String
        Public Portrait As PrintOrientation
        Public Title As String
        Public PrintOrPreview As PrintPreview
        Public Boxed As Boolean
        Public LeftMarginExtender As MarginExtender
        Public RightMarginExtender As MarginExtender
        Public TopMarginExtender As MarginExtender
        Public BottomMarginExtender As MarginExtender
    End Class

    Public Class CPrintGrid

        Private WithEvents doc As PrintDocument
        Private options As PrintOptions
        Private rows As List(Of String())
        Private separators As Boolean
        Private nextRow As Integer
        Private textFont As Font

        ''' <summary>Previews every row of the list; colGrid draws a line between rows.</summary>
        Public Sub PrintGrid(ByVal lv As ListView, ByVal columns As PrintListViewCollection, ByVal printOptions As PrintOptions, ByVal colGrid As Boolean)
            Dim items As New List(Of ListViewItem)
            For Each item As ListViewItem In lv.Items
                items.Add(item)
            Next
            Preview(items, columns, printOptions, colGrid)
        End Sub

        ''' <summary>Previews the selected rows of the list; colGrid draws a line between rows.</summary>
        Public Sub PrintGrid2(ByVal lv As ListView, ByVal columns As PrintListViewCollection, ByVal printOptions As PrintOptions, ByVal colGrid As Boolean)
            Dim items As New List(Of ListViewItem)
            For Each item As ListViewItem In lv.SelectedItems
                items.Add(item)
            Next
            Preview(items, columns, printOptions, colGrid)
        End Sub

        Private Sub Preview(ByVal items As List(Of ListViewItem), ByVal columns As PrintListViewCollection, ByVal printOptions As PrintOptions, ByVal colGrid As Boolean)
            options = printOptions
            separators = colGrid
            rows = New List(Of String())
            For Each item As ListViewItem In items
                rows.Add(RowLines(item, columns))
            Next
            doc = New PrintDocument
            doc.DocumentName = options.Title
            doc.DefaultPageSettings.Landscape = (options.Portrait <> PrintOrientation.Portrait)
            doc.DefaultPageSettings.Margins = New Margins(100 + options.LeftMarginExtender, 100 + options.RightMarginExtender, 100 + options.TopMarginExtender, 100 + options.BottomMarginExtender)
            Dim dlg As New PrintPreviewDialog
            dlg.Document = doc
            dlg.ClientSize = New Size(800, 600)
            dlg.ShowDialog()
            dlg.Dispose()
            doc.Dispose()
        End Sub

        ' The printed lines of one row: each column cut into pieces of NumberDataColumnChars,
        ' padded to PrintColumnWidth.
        Private Function RowLines(ByVal item As ListViewItem, ByVal columns As PrintListViewCollection) As String()
            Dim count As Integer = 1
            For Each c As PrintStructureListView In columns
                count = Math.Max(count, CInt(Math.Ceiling(item.SubItems(c.Column).Text.Length / c.NumberDataColumnChars)))
            Next
            Dim lines(count - 1) As String
            For i As Integer = 0 To count - 1
                For Each c As PrintStructureListView In columns
                    lines(i) &= Mid(item.SubItems(c.Column).Text, i * c.NumberDataColumnChars + 1, c.NumberDataColumnChars).PadRight(c.PrintColumnWidth)
                Next
            Next
            Return lines
        End Function

        Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles doc.BeginPrint
            nextRow = 0
            textFont = Nothing
        End Sub

        Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles doc.PrintPage
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = e.MarginBounds
            Dim fmt As StringFormat = StringFormat.GenericTypographic
            ' The font is sized so that CharsPerLine characters fill the width between the margins.
            If textFont Is Nothing Then
                Using probe As New Font(FontFamily.GenericMonospace, 10)
                    Dim w As Single = g.MeasureString(New String("W"c, options.CharsPerLine), probe, PointF.Empty, fmt).Width
                    textFont = New Font(FontFamily.GenericMonospace, 10 * area.Width / w)
                End Using
            End If
            Dim lineHeight As Single = textFont.GetHeight(g)
            ' Ruled lines sit in the middle of a gap of a quarter line.
            Dim gap As Single = lineHeight / 4
            Dim y As Single = area.Top
            Using titleFont As New Font(textFont, FontStyle.Bold)
                g.DrawString(options.Title, titleFont, Brushes.Black, area.Left, y, fmt)
                y += titleFont.GetHeight(g) * 1.5F
            End Using
            Dim top As Single = y
            y += gap / 2
            g.DrawString(options.ColHdr1, textFont, Brushes.Black, area.Left, y, fmt)
            y += lineHeight + gap / 2
            g.DrawLine(Pens.Black, area.Left, y, area.Right, y)
            y += gap / 2
            Do While nextRow < rows.Count AndAlso y + rows(nextRow).Length * lineHeight + gap <= area.Bottom
                For Each line As String In rows(nextRow)
                    g.DrawString(line, textFont, Brushes.Black, area.Left, y, fmt)
                    y += lineHeight
                Next
                nextRow += 1
                If separators And nextRow < rows.Count Then
                    g.DrawLine(Pens.Gray, area.Left, y + gap / 2, area.Right, y + gap / 2)
                    y += gap
                End If
            Loop
            y += gap / 2
            If options.Boxed Then g.DrawRectangle(Pens.Black, area.Left, top, area.Width, y - top)
            e.HasMorePages = (nextRow < rows.Count)
        End Sub

    End Class

End Class
