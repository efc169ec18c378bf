' Stand-in for the section/control model of the report engine (GrapeCity.ActiveReports.dll): sections with labels and text boxes placed in inches.
Namespace GrapeCity.ActiveReports.SectionReportModel

    ''' <summary>Horizontal alignment of a control's text.</summary>
    Public Enum TextAlignment
        Left
        Center
        Right
    End Enum

    ''' <summary>Page break around a section.</summary>
    Public Enum NewPage
        None
        Before
        After
        BeforeAfter
    End Enum

    ''' <summary>Whether a group header is printed again at the top of each page its group runs onto.</summary>
    Public Enum RepeatStyle
        None
        OnPage
    End Enum

    ''' <summary>What a text box shows instead of the current row's field.</summary>
    Public Enum SummaryType
        None
        SubTotal    ' sum of DataField over the rows of the group (group footer) or of the page (other sections)
        GrandTotal  ' sum of DataField over all rows so far
        PageCount   ' the current page number
    End Enum

    ''' <summary>A positioned control; Left/Top/Width/Height in inches within its section.</summary>
    Public MustInherit Class ARControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single = 1.0F
        Public Property Height As Single = 0.2F
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
        Public Property Font As Font = New Font("MS Gothic", 9.0F)
        Public Property Alignment As TextAlignment = TextAlignment.Left

        Public Property Location As PointF
            Get
                Return New PointF(Left, Top)
            End Get
            Set(value As PointF)
                Left = value.X : Top = value.Y
            End Set
        End Property

        Public Property Size As SizeF
            Get
                Return New SizeF(Width, Height)
            End Get
            Set(value As SizeF)
                Width = value.Width : Height = value.Height
            End Set
        End Property
    End Class

    ''' <summary>Fixed text.</summary>
    Public Class Label
        Inherits ARControl
    End Class

    ''' <summary>Text taken from the data source's field DataField of the current row (or a summary), formatted by OutputFormat.</summary>
    Public Class TextBox
        Inherits ARControl
        Public Property DataField As String = ""
        Public Property OutputFormat As String = ""
        Public Property SummaryType As SummaryType = SummaryType.None
        ' The raw value last filled (DBNull/Nothing when empty).
        Public Property Value As Object

        ' Sets Value and Text from a value (Text = Value formatted by OutputFormat).
        Friend Sub subSetValue(ByVal objValue As Object)
            Value = objValue
            If objValue Is Nothing OrElse IsDBNull(objValue) Then
                Text = ""
            ElseIf OutputFormat <> "" AndAlso TypeOf objValue Is IFormattable Then
                Text = DirectCast(objValue, IFormattable).ToString(OutputFormat, Globalization.CultureInfo.CurrentCulture)
            Else
                Text = Convert.ToString(objValue)
            End If
        End Sub
    End Class

    ''' <summary>A band of the report: Height in inches and its Controls. Format is raised after the text boxes are filled, before the band is placed.</summary>
    Public MustInherit Class Section
        Public Property Name As String = ""
        Public Property Height As Single = 0.25F
        Public Property Visible As Boolean = True
        Public Property NewPage As NewPage = NewPage.None
        Public ReadOnly Property Controls As New List(Of ARControl)
        Public Event Format As EventHandler

        Friend Sub subRaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    ''' <summary>Starts a group each time the value of DataField changes (an empty DataField makes one group of all rows).</summary>
    Public Class GroupHeader
        Inherits Section
        Public Property DataField As String = ""
        Public Property RepeatStyle As RepeatStyle = RepeatStyle.None
    End Class

    ''' <summary>Ends the group of the matching GroupHeader (footers are added innermost first, in reverse order of their headers).</summary>
    Public Class GroupFooter
        Inherits Section
    End Class

End Namespace
