' Stand-in for the report engine's document model (GrapeCity.ActiveReports.Document): the pages a section report was run into.
Imports System.Drawing.Printing
Imports GrapeCity.ActiveReports.SectionReportModel

Namespace GrapeCity.ActiveReports.Document

    ''' <summary>The rendered document: printer settings and its pages.</summary>
    Public Class SectionDocument
        Public ReadOnly Property Printer As New GrapeCity.ActiveReports.Printer
        Public ReadOnly Property Pages As New List(Of Page)
        ' Raised when a run has replaced the pages.
        Public Event PagesChanged As EventHandler

        Friend Sub subRaisePagesChanged()
            RaiseEvent PagesChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>A PrintDocument printing the pages one per sheet (landscape as Printer.Landscape).</summary>
        Public Function CreatePrintDocument() As PrintDocument
            Dim prt As New PrintDocument
            Dim intPage As Integer = 0
            prt.DefaultPageSettings.Landscape = Printer.Landscape
            AddHandler prt.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                          ' Printer graphics work in hundredths of an inch.
                                          Pages(intPage).Draw(e.Graphics, New PointF(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY), 100.0F)
                                          intPage += 1
                                          e.HasMorePages = intPage < Pages.Count
                                      End Sub
            Return prt
        End Function
    End Class

    ''' <summary>One page: Width/Height in inches and its positioned strings.</summary>
    Public Class Page
        Public Property Width As Single
        Public Property Height As Single
        Public ReadOnly Property Items As New List(Of PageItem)

        ''' <summary>Draws the page (white sheet and its strings) with its top-left at origin, at scale units per inch.</summary>
        Public Sub Draw(ByVal g As Graphics, ByVal origin As PointF, ByVal scale As Single)
            g.FillRectangle(Brushes.White, origin.X, origin.Y, Width * scale, Height * scale)
            For Each itm As PageItem In Items
                Dim rc As New RectangleF(origin.X + itm.Bounds.X * scale, origin.Y + itm.Bounds.Y * scale, itm.Bounds.Width * scale, itm.Bounds.Height * scale)
                Using fnt As New Font(itm.Font.FontFamily, itm.Font.SizeInPoints * scale / 72.0F, itm.Font.Style, GraphicsUnit.World),
                      fmt As New StringFormat(StringFormatFlags.NoWrap)
                    fmt.Alignment = If(itm.Alignment = TextAlignment.Right, StringAlignment.Far, If(itm.Alignment = TextAlignment.Center, StringAlignment.Center, StringAlignment.Near))
                    fmt.LineAlignment = StringAlignment.Center
                    fmt.Trimming = StringTrimming.Character
                    g.DrawString(itm.Text, fnt, Brushes.Black, rc, fmt)
                End Using
            Next
        End Sub

        ''' <summary>The page drawn into a new bitmap at dpi pixels per inch.</summary>
        Public Function ToBitmap(Optional ByVal dpi As Single = 96.0F) As Bitmap
            Dim bmp As New Bitmap(CInt(Width * dpi), CInt(Height * dpi))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Draw(g, PointF.Empty, dpi)
            End Using
            Return bmp
        End Function
    End Class

    ''' <summary>A string placed on a page: Bounds in inches from the page's top-left corner.</summary>
    Public Class PageItem
        Public Property Text As String
        Public Property Bounds As RectangleF
        Public Property Font As Font
        Public Property Alignment As TextAlignment
    End Class

End Namespace
