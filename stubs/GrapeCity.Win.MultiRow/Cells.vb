' Stand-in for GrapeCity.Win.MultiRow.dll: template, sections, cells, styles, enums, event args and actions of the grid.
Imports System.ComponentModel
Imports System.Globalization

Namespace GrapeCity.Win.MultiRow

#Region " 列挙型 "
    Public Enum CellButtonVisibility
        NotShown
    End Enum
    Public Enum EditMode
        EditOnEnter
        EditOnKeystrokeOrShortcutKey
    End Enum
    Public Enum GradientDirection
        Center
    End Enum
    Public Enum GradientStyle
        None
        Solid
        Horizontal
        Vertical
    End Enum
    Public Enum HoverDirection
        None
    End Enum
    Public Enum ImeSentenceMode
        Close
    End Enum
    ''' <summary>
    ''' Only Thin is defined here; MultiRow's LineStyle also has None and thicker, dotted, dashed
    ''' and double styles.
    ''' </summary>
    Public Enum LineStyle
        Thin
    End Enum
    ''' <summary>
    ''' Only the three middle alignments exist in this stub; MultiRow's MultiRowContentAlignment
    ''' also has the top and bottom ones.
    ''' </summary>
    Public Enum MultiRowContentAlignment
        MiddleLeft
        MiddleCenter
        MiddleRight
    End Enum
    Public Enum MultiRowSelectionMode
        None
        ColumnHeader
    End Enum
    Public Enum MultiRowTextImageRelation
        ImageBeforeText
        TextBeforeImage
    End Enum
    Public Enum MultiRowTriState
        [False]
        [True]
    End Enum
    Public Enum ResizeMode
        None
    End Enum
    Public Enum TextAdjustment
        GridFitAlways
    End Enum
    Public Enum TextEffect
        Embossed
    End Enum
#End Region

#Region " 罫線・スタイル "
    ''' <summary>罫線1本（種類と色）</summary>
    Public Structure Line
        Friend mColor As Color
        ''' <summary>
        ''' This stub ignores the style argument and keeps only the colour, whereas MultiRow's Line
        ''' keeps both and exposes them as Style and Color.
        ''' </summary>
        Public Sub New(style As LineStyle, color As Color)
            mColor = color
        End Sub
    End Structure

    Public Class CellBorder
    End Class

    Public Class Border
        Inherits CellBorder
        Public Property Outline As Line
        Public Property Top As Line
        Public Property Left As Line
        Public Property Right As Line
        Public Property Bottom As Line
    End Class

    ''' <summary>セルの表示スタイル。色の変更は持ち主のセルを再描画する。</summary>
    Public Class CellStyle
        Friend mCell As Cell
        Private mBack, mDisBack, mFore As Color
        Private mGrad As GradientStyle?

        Public Property BackColor As Color
            Get
                Return mBack
            End Get
            Set(value As Color)
                mBack = value : subChanged()
            End Set
        End Property
        Public Property DisabledBackColor As Color
            Get
                Return mDisBack
            End Get
            Set(value As Color)
                mDisBack = value : subChanged()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return mFore
            End Get
            Set(value As Color)
                mFore = value : subChanged()
            End Set
        End Property
        ''' <summary>未設定なら交互行スタイルのものを使う</summary>
        Public Property GradientStyle As GradientStyle
            Get
                Return mGrad.GetValueOrDefault(GradientStyle.None)
            End Get
            Set(value As GradientStyle)
                mGrad = value : subChanged()
            End Set
        End Property
        Public Property Border As CellBorder
        Public Property DisabledForeColor As Color
        Public Property Font As Font
        Public Property GradientColors As Color()
        Public Property GradientDirection As GradientDirection
        Public Property ImageAlign As MultiRowContentAlignment
        Public Property ImeMode As ImeMode
        Public Property ImeSentenceMode As ImeSentenceMode
        Public Property Multiline As MultiRowTriState
        Public Property SelectionForeColor As Color
        Public Property TextAdjustment As TextAdjustment
        Public Property TextAlign As MultiRowContentAlignment
        Public Property TextAngle As Single
        Public Property TextEffect As TextEffect
        Public Property TextImageRelation As MultiRowTextImageRelation
        Public Property TextIndent As Integer
        Public Property UseCompatibleTextRendering As MultiRowTriState
        Public Property WordWrap As MultiRowTriState

        Friend ReadOnly Property pGradSet As Boolean
            Get
                Return mGrad.HasValue
            End Get
        End Property

        Friend Function fncClone() As CellStyle
            Dim s As CellStyle = DirectCast(MemberwiseClone(), CellStyle)
            s.mCell = Nothing
            Return s
        End Function

        Private Sub subChanged()
            If mCell IsNot Nothing Then mCell.subChanged()
        End Sub
    End Class
#End Region

#Region " セル "
    ''' <summary>セルの基底。行に入ったセルは値や色の変更をグリッドへ知らせる。</summary>
    Public MustInherit Class Cell
        Friend mSection As Section
        Private mValue As Object
        Private mEnabled As Boolean = True
        Private mStyle As New CellStyle With {.mCell = Me}

        Public Property Name As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property Selectable As Boolean = True
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property ToolTipText As String = ""
        Public Property SelectionMode As MultiRowSelectionMode
        Public Property ResizeMode As ResizeMode

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                mValue = value : subChanged()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                mEnabled = value : subChanged()
            End Set
        End Property
        Public Property Style As CellStyle
            Get
                Return mStyle
            End Get
            Set(value As CellStyle)
                mStyle = If(value, New CellStyle)
                mStyle.mCell = Me
                subChanged()
            End Set
        End Property

        ''' <summary>キャレットが入れるセルか（見出しは入れない）</summary>
        Friend Overridable ReadOnly Property pCanFocus As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>表示する文字列</summary>
        Friend Overridable Function fncText() As String
            If mValue Is Nothing OrElse TypeOf mValue Is DBNull Then Return ""
            Return CStr(mValue)
        End Function

        ''' <summary>CellValidating の FormattedValue（区切り無しの文字列）</summary>
        Friend Overridable Function fncPlain() As String
            Return fncText()
        End Function

        Friend Function fncClone(row As Section) As Cell
            Dim c As Cell = DirectCast(MemberwiseClone(), Cell)
            c.mSection = row
            c.mStyle = mStyle.fncClone()
            c.mStyle.mCell = c
            Return c
        End Function

        Friend Sub subChanged()
            If mSection IsNot Nothing AndAlso mSection.mGrid IsNot Nothing Then mSection.mGrid.subCellChanged(Me)
        End Sub
    End Class

    Public Class TextBoxCell
        Inherits Cell
        Public Property HighlightText As Boolean
        Public Property MaxLength As Integer = 32767
    End Class

    Public Class NumericUpDownCell
        Inherits Cell
        Public Property DecimalPlaces As Integer
        Public Property HighlightText As Boolean
        Public Property Increment As Decimal = 1D
        Public Property InterceptArrowKeys As Boolean = True
        Public Property Maximum As Decimal = 100D
        Public Property Minimum As Decimal
        Public Property ShowSpinButton As CellButtonVisibility
        Public Property ShowSpinButtonInEditState As Boolean
        Public Property ThousandsSeparator As Boolean

        Friend Overrides Function fncText() As String
            Return fncFormat(If(ThousandsSeparator, "N", "F"))
        End Function
        Friend Overrides Function fncPlain() As String
            Return fncFormat("F")
        End Function
        Private Function fncFormat(strKind As String) As String
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return ""
            If Not IsNumeric(Value) Then Return CStr(Value)
            Return CDec(Value).ToString(strKind & DecimalPlaces, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>入力文字列を数値へ（空は0、桁数と上下限に丸める。読めない時は元の値）</summary>
        Friend Function fncParse(strText As String) As Object
            Dim s As String = strText.Replace(",", "").Trim()
            Dim d As Decimal
            If s = "" Then
                d = 0D
            ElseIf Not Decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then
                Return Value
            End If
            d = Math.Round(d, DecimalPlaces)
            Return Math.Min(Maximum, Math.Max(Minimum, d))
        End Function
    End Class

    Public Class CheckBoxCell
        Inherits Cell
        Public Property CheckAlign As ContentAlignment
        Public Property Text As String
        Public Property TrueValue As Object

        ''' <summary>Value が TrueValue / True / 0以外の数値ならチェック</summary>
        Friend ReadOnly Property pChecked As Boolean
            Get
                Dim v As Object = Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
                If TrueValue IsNot Nothing AndAlso CStr(v) = CStr(TrueValue) Then Return True
                If TypeOf v Is Boolean Then Return CBool(v)
                Return IsNumeric(v) AndAlso CDec(v) <> 0D
            End Get
        End Property
        Friend Overrides Function fncText() As String
            Return If(Text, "")
        End Function
    End Class

    Public Class ButtonCell
        Inherits Cell
    End Class

    Public Class ColumnHeaderCell
        Inherits Cell
        Public Property FlatStyle As FlatStyle
        Public Property HoverDirection As HoverDirection
        Friend Overrides ReadOnly Property pCanFocus As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    Public Class RowHeaderCell
        Inherits Cell
        Public Property ShowIndicator As Boolean
        Public Property ValueFormat As String = ""
        Friend Overrides ReadOnly Property pCanFocus As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>"%1%" は行番号（1から）</summary>
        Friend Overrides Function fncText() As String
            Return If(ValueFormat, "").Replace("%1%", CStr(mSection.Index + 1))
        End Function
    End Class

    Public Class CellCollection
        Implements IEnumerable(Of Cell)
        Private ReadOnly mOwner As Section
        Private ReadOnly mList As New List(Of Cell)

        Friend Sub New(owner As Section)
            mOwner = owner
        End Sub
        Public Function Add(cell As Cell) As Integer
            cell.mSection = mOwner
            mList.Add(cell)
            Return mList.Count - 1
        End Function
        Default Public ReadOnly Property Item(index As Integer) As Cell
            Get
                Return mList(index)
            End Get
        End Property
        Friend Function fncFind(strName As String) As Cell
            Return mList.Find(Function(c) c.Name = strName)
        End Function
        Public Function GetEnumerator() As IEnumerator(Of Cell) Implements IEnumerable(Of Cell).GetEnumerator
            Return mList.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class
#End Region

#Region " セクション・テンプレート "
    ''' <summary>行または列見出しの区画</summary>
    Public Class Section
        Friend mGrid As GcMultiRow
        Friend mIndex As Integer = -1
        Private ReadOnly mCells As CellCollection

        Public Sub New()
            mCells = New CellCollection(Me)
        End Sub
        ''' <summary>行の全セルの背景色にする（交互行の色より優先）</summary>
        Public WriteOnly Property BackColor As Color
            Set(value As Color)
                For Each c As Cell In mCells
                    c.Style.GradientStyle = GradientStyle.Solid
                    c.Style.BackColor = value
                Next
            End Set
        End Property
        Public Property Border As CellBorder
        Public ReadOnly Property Cells As CellCollection
            Get
                Return mCells
            End Get
        End Property
        Public Property Height As Integer
        Public Property Width As Integer
        Public Property Name As String = ""
        Public Property Selectable As Boolean = True
        Public ReadOnly Property Index As Integer
            Get
                Return mIndex
            End Get
        End Property
    End Class

    Public Class Row
        Inherits Section
    End Class

    Public Class ColumnHeaderSection
        Inherits Section
    End Class

    Public Class ColumnHeaderSectionCollection
        Friend ReadOnly mList As New List(Of ColumnHeaderSection)
        Public Sub AddRange(sections As ColumnHeaderSection())
            mList.AddRange(sections)
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As ColumnHeaderSection
            Get
                Return mList(index)
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly mGrid As GcMultiRow
        Friend Sub New(grid As GcMultiRow)
            mGrid = grid
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return mGrid.mRows(index)
            End Get
        End Property
    End Class

    ''' <summary>行と列見出しのレイアウト（デザイナで作るコンポーネント）</summary>
    Public Class Template
        Inherits Component
        Public ReadOnly Property Row As New Row
        Public ReadOnly Property ColumnHeaders As New ColumnHeaderSectionCollection
        Public Property Height As Integer
        Public Property Width As Integer
    End Class
#End Region

#Region " イベント引数・位置 "
    Public Class CellEventArgs
        Inherits EventArgs
        Public Sub New(rowIndex As Integer, cellName As String)
            Me.RowIndex = rowIndex
            Me.CellName = cellName
        End Sub
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property CellName As String
    End Class

    Public Class CellValidatingEventArgs
        Inherits CancelEventArgs
        Friend Sub New(formattedValue As Object)
            Me.FormattedValue = formattedValue
        End Sub
        ''' <summary>入力された文字列（数値セルは桁区切り無し）</summary>
        Public ReadOnly Property FormattedValue As Object
    End Class

    Public Class EditingControlShowingEventArgs
        Inherits EventArgs
        Friend Sub New(control As Control)
            Me.Control = control
        End Sub
        Public ReadOnly Property Control As Control
    End Class

    ''' <summary>
    ''' Row and cell name stay internal here; MultiRow's CellPosition exposes them publicly, for
    ''' example as RowIndex and CellName.
    ''' </summary>
    Public Structure CellPosition
        Friend ReadOnly mRow As Integer
        Friend ReadOnly mName As String
        Public Sub New(rowIndex As Integer, cellName As String)
            mRow = rowIndex
            mName = cellName
        End Sub
    End Structure
#End Region

#Region " アクション・ショートカット "
    Public Interface IAction
        Function Execute(target As GcMultiRow) As Boolean
    End Interface

    ''' <summary>キャレット移動のアクション（検証してから移動する）</summary>
    Public NotInheritable Class SelectionActions
        Private Sub New()
        End Sub
        ''' <summary>
        ''' Only these three actions exist in this stub; MultiRow's SelectionActions offers many
        ''' more, such as moving to the previous cell or up and down.
        ''' </summary>
        Public Shared ReadOnly Property MoveToNextCell As IAction = New clsAction(Function(g) g.fncMoveTab(1))
        Public Shared ReadOnly Property MoveToFirstCell As IAction = New clsAction(Function(g) g.fncMoveFirst())
        Public Shared ReadOnly Property MoveToPreviousRow As IAction = New clsAction(Function(g) g.fncMoveRow(-1))

        Private Class clsAction
            Implements IAction
            Private ReadOnly mFnc As Func(Of GcMultiRow, Boolean)
            Public Sub New(fnc As Func(Of GcMultiRow, Boolean))
                mFnc = fnc
            End Sub
            Public Function Execute(target As GcMultiRow) As Boolean Implements IAction.Execute
                Return mFnc(target)
            End Function
        End Class
    End Class

    Public Class ShortcutKeyManager
        Friend ReadOnly mKeys As New Dictionary(Of Keys, IAction)
        Public Sub Register(action As IAction, keys As Keys)
            mKeys(keys) = action
        End Sub
    End Class
#End Region

End Namespace
