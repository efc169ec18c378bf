' Stand-in for the report engine's WinForms viewer (GrapeCity.ActiveReports.Viewer.Win.dll): shows the pages of a document one below the other.
Imports GrapeCity.ActiveReports.Document

Namespace GrapeCity.ActiveReports.Viewer.Win

    ''' <summary>A scrolling control drawing every page of Document with GDI+, at Zoom × 96 pixels per inch.</summary>
    Public Class Viewer
        Inherits ScrollableControl

        Private Const mcintGap As Integer = 12
        Private mdoc As SectionDocument
        Private msngZoom As Single = 1.0F

        ''' <summary>
        ''' Pages are only drawn stacked in one scrolling column in this stub; the library's Viewer
        ''' also has its own toolbar and page navigation.
        ''' </summary>
        Public Sub New()
            AutoScroll = True
            DoubleBuffered = True
            BackColor = Color.DimGray
        End Sub

        ''' <summary>The document shown; the view follows when a later Run replaces its pages.</summary>
        Public Property Document As SectionDocument
            Get
                Return mdoc
            End Get
            Set(value As SectionDocument)
                If mdoc IsNot Nothing Then RemoveHandler mdoc.PagesChanged, AddressOf subPagesChanged
                mdoc = value
                If mdoc IsNot Nothing Then AddHandler mdoc.PagesChanged, AddressOf subPagesChanged
                subPagesChanged(Nothing, EventArgs.Empty)
            End Set
        End Property

        Public Property Zoom As Single
            Get
                Return msngZoom
            End Get
            Set(value As Single)
                msngZoom = value
                subPagesChanged(Nothing, EventArgs.Empty)
            End Set
        End Property

        Private ReadOnly Property mpsngScale As Single
            Get
                Return 96.0F * msngZoom
            End Get
        End Property

        Private Sub subPagesChanged(sender As Object, e As EventArgs)
            Dim w As Single = 0, h As Single = mcintGap
            If mdoc IsNot Nothing Then
                For Each pg As Page In mdoc.Pages
                    w = Math.Max(w, pg.Width * mpsngScale)
                    h += pg.Height * mpsngScale + mcintGap
                Next
            End If
            AutoScrollMinSize = New Size(CInt(w) + 2 * mcintGap, CInt(h))
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If mdoc Is Nothing Then Exit Sub
            Dim y As Single = mcintGap + AutoScrollPosition.Y
            For Each pg As Page In mdoc.Pages
                Dim sngH As Single = pg.Height * mpsngScale
                If y + sngH >= 0 AndAlso y <= ClientSize.Height Then
                    pg.Draw(e.Graphics, New PointF(mcintGap + AutoScrollPosition.X, y), mpsngScale)
                End If
                y += sngH + mcintGap
            Next
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub
    End Class

End Namespace
