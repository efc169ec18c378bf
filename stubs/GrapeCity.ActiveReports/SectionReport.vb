' Stand-in for the report engine's section report (GrapeCity.ActiveReports.dll): Run lays the sections out row by row into the pages of Document.
Imports GrapeCity.ActiveReports.SectionReportModel
Imports GrapeCity.ActiveReports.Document

Namespace GrapeCity.ActiveReports

    ''' <summary>Printer settings of a document; only the orientation is kept.</summary>
    Public Class Printer
        Public Property Landscape As Boolean
    End Class

    ''' <summary>Page margins in inches.</summary>
    Public Class Margins
        Public Property Left As Single = 0.4F
        Public Property Right As Single = 0.4F
        Public Property Top As Single = 0.4F
        Public Property Bottom As Single = 0.4F
    End Class

    Public Class PageSettings
        Public ReadOnly Property Margins As New Margins
    End Class

    ''' <summary>
    ''' Base of a section report. The derived report adds its sections to Sections in page order
    ''' (PageHeader, GroupHeaders outer to inner, Detail, GroupFooters inner to outer, PageFooter).
    ''' Run lays them out on A4 pages (landscape when Document.Printer.Landscape).
    ''' </summary>
    Public Class SectionReport
        Inherits System.ComponentModel.Component

        Private Const mcsngA4W As Single = 8.27F
        Private Const mcsngA4H As Single = 11.69F

        Public Property DataSource As Object
        Public ReadOnly Property Document As New SectionDocument
        Public ReadOnly Property Sections As New List(Of Section)
        Public ReadOnly Property PageSettings As New PageSettings

        ' Run state
        Private mpage As Page
        Private msngY As Single
        Private msngBottom As Single
        Private mintOpen As Integer                    ' groups currently open (outer first)
        Private mblnBreakNext As Boolean               ' a section asked for a page break after it
        Private mlstHeaders As List(Of GroupHeader)
        Private mlstFooters As List(Of GroupFooter)    ' index = group level (outer 0)
        Private mlstGroupRows As List(Of List(Of DataRow))
        Private ReadOnly mlstPageRows As New List(Of DataRow)
        Private ReadOnly mlstAllRows As New List(Of DataRow)

        ''' <summary>Lays the data source's rows out into Document.Pages (replacing them).</summary>
        Public Sub Run()
            Dim rows As New List(Of DataRow)
            If TypeOf DataSource Is DataTable Then
                rows.AddRange(DirectCast(DataSource, DataTable).Rows.Cast(Of DataRow))
            ElseIf TypeOf DataSource Is DataView Then
                rows.AddRange(DirectCast(DataSource, DataView).Cast(Of DataRowView).Select(Function(v) v.Row))
            End If

            mlstHeaders = Sections.OfType(Of GroupHeader).ToList
            Dim lstF As List(Of GroupFooter) = Sections.OfType(Of GroupFooter).ToList
            mlstFooters = New List(Of GroupFooter)
            mlstGroupRows = New List(Of List(Of DataRow))
            For i As Integer = 0 To mlstHeaders.Count - 1
                Dim j As Integer = lstF.Count - 1 - i
                mlstFooters.Add(If(j >= 0, lstF(j), Nothing))
                mlstGroupRows.Add(New List(Of DataRow))
            Next
            mlstAllRows.Clear()
            mlstPageRows.Clear()
            Document.Pages.Clear()
            mpage = Nothing
            mintOpen = 0
            mblnBreakNext = False

            Dim rowPrev As DataRow = Nothing
            For Each row As DataRow In rows
                If mpage Is Nothing Then subNewPage(row)
                ' The outermost group whose key changed closes every group inside it.
                Dim intLevel As Integer = mlstHeaders.Count
                For k As Integer = 0 To mlstHeaders.Count - 1
                    If rowPrev Is Nothing OrElse Not Object.Equals(fncKey(k, row), fncKey(k, rowPrev)) Then
                        intLevel = k
                        Exit For
                    End If
                Next
                If rowPrev IsNot Nothing Then subCloseGroups(intLevel, rowPrev)
                For k As Integer = intLevel To mlstHeaders.Count - 1
                    mlstGroupRows(k).Clear()
                    subEmit(mlstHeaders(k), row)
                    mintOpen = k + 1
                Next
                mlstAllRows.Add(row)
                For k As Integer = 0 To mlstHeaders.Count - 1
                    mlstGroupRows(k).Add(row)
                Next
                For Each sec As Detail In Sections.OfType(Of Detail)
                    subEmit(sec, row)
                Next
                mlstPageRows.Add(row)
                rowPrev = row
            Next
            If mpage Is Nothing Then subNewPage(Nothing)
            If rowPrev IsNot Nothing Then subCloseGroups(0, rowPrev)
            subEndPage(rowPrev)
            Document.subRaisePagesChanged()
        End Sub

        Private Function fncKey(ByVal k As Integer, ByVal row As DataRow) As Object
            If mlstHeaders(k).DataField = "" Then Return Nothing
            Return row(mlstHeaders(k).DataField)
        End Function

        ' Prints the footers of the open groups from level intLevel inwards (innermost first).
        Private Sub subCloseGroups(ByVal intLevel As Integer, ByVal row As DataRow)
            For k As Integer = mlstHeaders.Count - 1 To intLevel Step -1
                If mlstFooters(k) IsNot Nothing Then subEmit(mlstFooters(k), row)
                mintOpen = k
            Next
        End Sub

        ' Places a body section below the last one, breaking the page when it does not fit.
        Private Sub subEmit(ByVal sec As Section, ByVal row As DataRow)
            If Not sec.Visible Then Exit Sub
            subFill(sec, row)
            sec.subRaiseFormat()
            If Not sec.Visible Then Exit Sub
            If mblnBreakNext OrElse (sec.NewPage = NewPage.Before OrElse sec.NewPage = NewPage.BeforeAfter) AndAlso mlstPageRows.Count > 0 _
               OrElse msngY + sec.Height > msngBottom Then
                mblnBreakNext = False
                subEndPage(row)
                subNewPage(row)
                ' Page header and repeated group headers refilled the shared controls only of their own sections.
            End If
            subPlace(sec, msngY)
            msngY += sec.Height
            mblnBreakNext = (sec.NewPage = NewPage.After OrElse sec.NewPage = NewPage.BeforeAfter)
        End Sub

        ' Starts a page: page header, then the headers of the open groups that repeat on each page.
        Private Sub subNewPage(ByVal row As DataRow)
            Dim blnL As Boolean = Document.Printer.Landscape
            mpage = New Page With {.Width = If(blnL, mcsngA4H, mcsngA4W), .Height = If(blnL, mcsngA4W, mcsngA4H)}
            Document.Pages.Add(mpage)
            mlstPageRows.Clear()
            msngY = PageSettings.Margins.Top
            Dim ftr As PageFooter = Sections.OfType(Of PageFooter).FirstOrDefault
            msngBottom = mpage.Height - PageSettings.Margins.Bottom - If(ftr IsNot Nothing AndAlso ftr.Visible, ftr.Height, 0.0F)
            For Each sec As PageHeader In Sections.OfType(Of PageHeader)
                If sec.Visible Then
                    subFill(sec, row)
                    sec.subRaiseFormat()
                    If sec.Visible Then subPlace(sec, msngY) : msngY += sec.Height
                End If
            Next
            For k As Integer = 0 To mintOpen - 1
                Dim hdr As GroupHeader = mlstHeaders(k)
                If hdr.Visible AndAlso hdr.RepeatStyle = RepeatStyle.OnPage Then
                    subFill(hdr, row)
                    hdr.subRaiseFormat()
                    If hdr.Visible Then subPlace(hdr, msngY) : msngY += hdr.Height
                End If
            Next
        End Sub

        ' Ends the page with the page footer at the bottom margin.
        Private Sub subEndPage(ByVal row As DataRow)
            For Each sec As PageFooter In Sections.OfType(Of PageFooter)
                If sec.Visible Then
                    subFill(sec, row)
                    sec.subRaiseFormat()
                    If sec.Visible Then subPlace(sec, mpage.Height - PageSettings.Margins.Bottom - sec.Height)
                End If
            Next
        End Sub

        ' Fills the section's text boxes from the row (or their summaries).
        Private Sub subFill(ByVal sec As Section, ByVal row As DataRow)
            For Each txt As TextBox In sec.Controls.OfType(Of TextBox)
                Select Case txt.SummaryType
                    Case SummaryType.PageCount
                        txt.subSetValue(Document.Pages.Count)
                    Case SummaryType.SubTotal
                        Dim k As Integer = If(TypeOf sec Is GroupFooter, mlstFooters.IndexOf(DirectCast(sec, GroupFooter)), -1)
                        txt.subSetValue(fncSum(If(k >= 0, mlstGroupRows(k), mlstPageRows), txt.DataField))
                    Case SummaryType.GrandTotal
                        txt.subSetValue(fncSum(mlstAllRows, txt.DataField))
                    Case Else
                        If txt.DataField <> "" AndAlso row IsNot Nothing Then txt.subSetValue(row(txt.DataField))
                End Select
            Next
        End Sub

        Private Function fncSum(ByVal rows As List(Of DataRow), ByVal strField As String) As Decimal
            Dim decSum As Decimal = 0
            For Each row As DataRow In rows
                If Not IsDBNull(row(strField)) Then decSum += Convert.ToDecimal(row(strField))
            Next
            Return decSum
        End Function

        ' Copies the section's visible controls onto the page as strings, the section's top at sngTop.
        Private Sub subPlace(ByVal sec As Section, ByVal sngTop As Single)
            For Each ctl As ARControl In sec.Controls
                If ctl.Visible Then
                    mpage.Items.Add(New PageItem With {.Text = ctl.Text, .Font = ctl.Font, .Alignment = ctl.Alignment,
                        .Bounds = New RectangleF(PageSettings.Margins.Left + ctl.Left, sngTop + ctl.Top, ctl.Width, ctl.Height)})
                End If
            Next
        End Sub

    End Class

End Namespace
