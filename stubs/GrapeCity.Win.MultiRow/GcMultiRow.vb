' Stand-in for GrapeCity.Win.MultiRow.dll: the multi-row grid GcMultiRow on plain Windows Forms.
' Caret/edit cycle: a move (CurrentCellPosition, SelectionActions, Enter/Tab/Up/Down, click) first raises CellValidating
' for the current cell (FormattedValue = editor text; e.Cancel keeps the caret), commits typed text into Value, then
' raises CellEnter for the new cell and opens its editor (one shared TextBox / NumericUpDown, EditingControlShowing each
' time, text selected). Both EditModes open the editor on entering. Keys come through ProcessCmdKey: a key registered
' in ShortcutKeyManager (Enter) runs its action. Leaving the grid (focus elsewhere) validates and commits as well.
Imports System.ComponentModel
Imports System.Linq

Namespace GrapeCity.Win.MultiRow

    Public Class GcMultiRow
        Inherits UserControl
        Implements ISupportInitialize

        Public Event CellContentClick As EventHandler(Of CellEventArgs)
        Public Event CellEnter As EventHandler(Of CellEventArgs)
        Public Event CellMouseEnter As EventHandler(Of CellEventArgs)
        Public Event CellValidating As EventHandler(Of CellValidatingEventArgs)
        Public Event EditingControlShowing As EventHandler(Of EditingControlShowingEventArgs)

        ''' <summary>
        ''' AllowUserToAddRows, AllowUserToDeleteRows, AllowUserToResize and AllowUserToZoom are
        ''' only stored and never read in this stub, so it never shows a new row for adding,
        ''' whatever the setting; in MultiRow, AllowUserToAddRows set to True shows that new row at
        ''' the bottom of the grid.
        ''' </summary>
        Public Property AllowUserToAddRows As Boolean
        Public Property AllowUserToDeleteRows As Boolean
        Public Property AllowUserToResize As Boolean
        Public Property AllowUserToZoom As Boolean
        ''' <summary>どちらのモードでもセルに入ると編集を始める</summary>
        Public Property EditMode As EditMode
        ''' <summary>交互行（奇数行）のスタイル: GradientColors(0) で塗る</summary>
        Public ReadOnly Property AlternatingRowsDefaultCellStyle As New CellStyle
        Public ReadOnly Property ShortcutKeyManager As New ShortcutKeyManager
        Public ReadOnly Property Rows As RowCollection

        Friend ReadOnly mRows As New List(Of Row)
        Private mTemplate As Template
        Private mCur As Cell                    '現在セル
        Private mEditCell As Cell               'エディタが表示しているセル
        Private mEditor As Control              '表示中のエディタ
        Private mSyncText As String = ""        'エディタへ入れた文字列（違えば入力あり）
        Private mValidating As Boolean
        Private mRefocus As Boolean             '検証が取り消されてグリッドへ戻す途中
        Private mMoveNo As Integer
        Private mReadOnly As Boolean
        Private mScrollBars As ScrollBars
        Private mMouseCell As Cell
        Private ReadOnly mTxt As New TextBox With {.Visible = False, .BorderStyle = BorderStyle.None}
        Private ReadOnly mNum As New clsNum With {.Visible = False, .BorderStyle = BorderStyle.None}
        Private ReadOnly mHead As New clsPanel With {.Dock = DockStyle.Top, .Height = 0}
        Private ReadOnly mBody As New Panel With {.Dock = DockStyle.Fill, .BackColor = SystemColors.AppWorkspace}
        Private ReadOnly mCanvas As New clsPanel With {.BackColor = SystemColors.AppWorkspace}
        Private ReadOnly mTip As New ToolTip

        Public Sub New()
            Rows = New RowCollection(Me)
            Controls.Add(mBody)
            Controls.Add(mHead)
            mBody.Controls.Add(mCanvas)
            mCanvas.Controls.Add(mTxt)
            mCanvas.Controls.Add(mNum)
            AddHandler mHead.Paint, AddressOf subPaintHead
            AddHandler mCanvas.Paint, AddressOf subPaintRows
            AddHandler mCanvas.MouseDown, AddressOf subMouseDown
            AddHandler mCanvas.MouseMove, AddressOf subMouseMove
            AddHandler mBody.Scroll, Sub() mHead.Invalidate()
            AddHandler mTxt.KeyDown, AddressOf subEditorKeyDown
            AddHandler mNum.KeyDown, AddressOf subEditorKeyDown
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region " プロパティ "
        Public Property Template As Template
            Get
                Return mTemplate
            End Get
            Set(value As Template)
                subSetCurrent(Nothing)
                Dim n As Integer = mRows.Count
                mTemplate = value
                mRows.Clear()
                Dim h As Integer = 0
                For Each s As ColumnHeaderSection In ColumnHeaders.mList
                    s.mGrid = Me
                    h += s.Height
                Next
                mHead.Height = h
                RowCount = n
                mHead.Invalidate()
            End Set
        End Property

        Public ReadOnly Property ColumnHeaders As ColumnHeaderSectionCollection
            Get
                Return If(mTemplate Is Nothing, New ColumnHeaderSectionCollection, mTemplate.ColumnHeaders)
            End Get
        End Property

        ''' <summary>行数。増やすとテンプレートの行（既定値入り）を複製して足す。</summary>
        Public Property RowCount As Integer
            Get
                Return mRows.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If mCur IsNot Nothing AndAlso mCur.mSection.mIndex >= value Then subSetCurrent(Nothing)
                While mRows.Count > value
                    mRows.RemoveAt(mRows.Count - 1)
                End While
                While mRows.Count < value
                    Dim r As New Row With {.mGrid = Me, .mIndex = mRows.Count}
                    If mTemplate IsNot Nothing Then
                        r.Height = mTemplate.Row.Height
                        r.Width = mTemplate.Row.Width
                        For Each c As Cell In mTemplate.Row.Cells
                            r.Cells.Add(c.fncClone(r))
                        Next
                    End If
                    mRows.Add(r)
                End While
                mCanvas.Size = New Size(If(mTemplate Is Nothing, 0, mTemplate.Row.Width), value * pRowH)
                mCanvas.Invalidate()
            End Set
        End Property

        Default Public ReadOnly Property Item(rowIndex As Integer, cellName As String) As Cell
            Get
                Dim c As Cell = mRows(rowIndex).Cells.fncFind(cellName)
                If c Is Nothing Then Throw New ArgumentException("セルがありません: " & cellName)
                Return c
            End Get
        End Property

        Public ReadOnly Property CurrentCell As Cell
            Get
                Return mCur
            End Get
        End Property

        Public ReadOnly Property CurrentRow As Row
            Get
                Return If(mCur Is Nothing, Nothing, DirectCast(mCur.mSection, Row))
            End Get
        End Property

        ''' <summary>設定するとそのセルへ移動する（行やセルが無い、入れないセルなら何もしない）</summary>
        Public Property CurrentCellPosition As CellPosition
            Get
                Return If(mCur Is Nothing, New CellPosition(-1, ""), New CellPosition(mCur.mSection.mIndex, mCur.Name))
            End Get
            Set(value As CellPosition)
                If value.mRow < 0 OrElse value.mRow >= mRows.Count Then Return
                fncMoveTo(mRows(value.mRow).Cells.fncFind(value.mName), False)
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return mReadOnly
            End Get
            Set(value As Boolean)
                mReadOnly = value
                subBeginEdit()
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return mScrollBars
            End Get
            Set(value As ScrollBars)
                mScrollBars = value
                mBody.AutoScroll = value <> ScrollBars.None
            End Set
        End Property

        ''' <summary>編集中の文字列をセルの値へ確定する</summary>
        Public Function EndEdit() As Boolean
            If mEditCell IsNot Nothing AndAlso mEditor.Text <> mSyncText Then
                Dim n As NumericUpDownCell = TryCast(mEditCell, NumericUpDownCell)
                mEditCell.Value = If(n Is Nothing, CObj(mEditor.Text), n.fncParse(mEditor.Text))
            End If
            Return True
        End Function

        Private ReadOnly Property pRowH As Integer
            Get
                Return If(mTemplate Is Nothing, 0, mTemplate.Row.Height)
            End Get
        End Property
#End Region

#Region " キャレット移動 "
        ''' <summary>現在セルを検証・確定して target へ移り、CellEnter の後で編集を始める</summary>
        Private Function fncMoveTo(target As Cell, blnValidated As Boolean) As Boolean
            If target Is Nothing OrElse Not fncCanEnter(target, False) Then Return False
            If target Is mCur Then
                subBeginEdit()
                Return True
            End If
            If Not blnValidated AndAlso Not fncLeave() Then Return False
            EndEdit()
            subSetCurrent(target)
            Dim intNo As Integer = mMoveNo
            RaiseEvent CellEnter(Me, New CellEventArgs(target.mSection.mIndex, target.Name))
            If intNo = mMoveNo AndAlso mCur Is target Then subBeginEdit()
            Return True
        End Function

        ''' <summary>現在セルの CellValidating。取り消されたら False（キャレットは残る）。</summary>
        Private Function fncLeave() As Boolean
            If mCur Is Nothing OrElse mValidating Then Return True
            Dim strText As String
            If mEditCell IsNot Nothing Then
                strText = mEditor.Text
                If TypeOf mEditCell Is NumericUpDownCell Then strText = strText.Replace(",", "")
            Else
                strText = mCur.fncPlain()
            End If
            Dim e As New CellValidatingEventArgs(strText)
            mValidating = True
            Try
                RaiseEvent CellValidating(Me, e)
            Finally
                mValidating = False
            End Try
            If e.Cancel AndAlso mCur IsNot Nothing Then
                If mEditor IsNot Nothing AndAlso ContainsFocus Then mEditor.Focus()
                Return False
            End If
            EndEdit()
            Return True
        End Function

        Private Sub subSetCurrent(c As Cell)
            mMoveNo += 1
            mCur = c
            mEditCell = Nothing
            If c Is Nothing Then
                subHideEditor()
            Else
                '見える位置へスクロール
                Dim y As Integer = c.mSection.mIndex * pRowH
                Dim top As Integer = -mBody.AutoScrollPosition.Y
                If y < top Then
                    mBody.AutoScrollPosition = New Point(-mBody.AutoScrollPosition.X, y)
                ElseIf y + pRowH > top + mBody.ClientSize.Height Then
                    mBody.AutoScrollPosition = New Point(-mBody.AutoScrollPosition.X, y + pRowH - mBody.ClientSize.Height)
                End If
            End If
            mCanvas.Invalidate()
        End Sub

        Private Function fncCanEnter(c As Cell, blnTab As Boolean) As Boolean
            Return c.pCanFocus AndAlso c.Selectable AndAlso c.Enabled AndAlso c.mSection.Selectable AndAlso
                (c.TabStop OrElse Not blnTab)
        End Function

        ''' <summary>行のセルを TabIndex 順に（同じ番号は追加順）</summary>
        Private Function fncTabOrder(r As Row) As IEnumerable(Of Cell)
            Return r.Cells.OrderBy(Function(c) c.TabIndex)
        End Function

        ''' <summary>Tab 順で次(1)/前(-1)の入れるセルへ。行の端では次/前の行へ回る。</summary>
        Friend Function fncMoveTab(intDir As Integer) As Boolean
            If mCur Is Nothing OrElse Not fncLeave() OrElse mCur Is Nothing Then Return False
            Dim lst As List(Of Cell) = mRows.SelectMany(AddressOf fncTabOrder).ToList()
            Dim i As Integer = lst.IndexOf(mCur) + intDir
            While i >= 0 AndAlso i < lst.Count
                If fncCanEnter(lst(i), True) Then Return fncMoveTo(lst(i), True)
                i += intDir
            End While
            Return False
        End Function

        ''' <summary>現在行（無ければ先頭行）の Tab 順で最初の入れるセルへ（TabStop は見ない）</summary>
        Friend Function fncMoveFirst() As Boolean
            If mRows.Count = 0 Then Return False
            Dim r As Row = If(CurrentRow, mRows(0))
            Return fncMoveTo(fncTabOrder(r).FirstOrDefault(Function(c) fncCanEnter(c, False)), False)
        End Function

        ''' <summary>前(-1)/次(1)の行の同じ名前のセルへ</summary>
        Friend Function fncMoveRow(intDir As Integer) As Boolean
            If mCur Is Nothing Then Return False
            Dim i As Integer = mCur.mSection.mIndex + intDir
            If i < 0 OrElse i >= mRows.Count Then Return False
            Return fncMoveTo(mRows(i).Cells.fncFind(mCur.Name), False)
        End Function
#End Region

#Region " 編集 "
        ''' <summary>現在セルが文字/数値セルで読取専用でなければエディタを出す</summary>
        Private Sub subBeginEdit()
            If mCur Is Nothing OrElse mReadOnly OrElse Not (TypeOf mCur Is TextBoxCell OrElse TypeOf mCur Is NumericUpDownCell) Then
                subHideEditor()
                Return
            End If
            If mEditCell Is mCur Then
                If ContainsFocus AndAlso Not mEditor.Focused Then mEditor.Focus() : subSelectAll()
                Return
            End If
            Dim st As CellStyle = mCur.Style
            Dim ed As Control
            Dim n As NumericUpDownCell = TryCast(mCur, NumericUpDownCell)
            Dim align As HorizontalAlignment = {HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right}(st.TextAlign)
            If n Is Nothing Then
                mTxt.MaxLength = DirectCast(mCur, TextBoxCell).MaxLength
                mTxt.TextAlign = align
                ed = mTxt
            Else
                mNum.Minimum = Decimal.MinValue
                mNum.Maximum = n.Maximum
                mNum.Minimum = n.Minimum
                mNum.DecimalPlaces = n.DecimalPlaces
                mNum.ThousandsSeparator = n.ThousandsSeparator
                mNum.Increment = n.Increment
                mNum.InterceptArrowKeys = n.InterceptArrowKeys
                mNum.TextAlign = align
                mNum.Value = Math.Min(n.Maximum, Math.Max(n.Minimum, If(IsNumeric(n.Value), CDec(n.Value), 0D)))
                ed = mNum
            End If
            ed.Font = If(st.Font, Font)
            ed.ForeColor = If(st.ForeColor.IsEmpty, SystemColors.WindowText, st.ForeColor)
            ed.ImeMode = st.ImeMode
            Dim rc As Rectangle = fncCellRect(mCur)
            ed.Bounds = New Rectangle(rc.X + 2, rc.Y + Math.Max(1, (rc.Height - ed.Height) \ 2), rc.Width - 3, rc.Height - 2)
            Dim old As Control = mEditor
            mEditor = ed
            mEditCell = mCur
            subSyncEditor(ed)
            RaiseEvent EditingControlShowing(Me, New EditingControlShowingEventArgs(ed))
            ed.Visible = True
            If ContainsFocus Then ed.Focus()
            If old IsNot Nothing AndAlso old IsNot ed Then old.Visible = False
            mCanvas.Invalidate()
        End Sub

        ''' <summary>セルの値をエディタへ写して全選択</summary>
        Private Sub subSyncEditor(ed As Control)
            ed.Text = ""                    'NumericUpDown: 次の入力で Value が文字列に追随するように
            ed.Text = mEditCell.fncText()
            mSyncText = ed.Text
            subSelectAll()
        End Sub

        Private Sub subSelectAll()
            If mEditor Is mTxt Then mTxt.SelectAll() Else mNum.Select(0, mNum.Text.Length)
        End Sub

        Private Sub subHideEditor()
            mEditCell = Nothing
            If mEditor Is Nothing Then Return
            Dim blnFocus As Boolean = mEditor.ContainsFocus
            mEditor.Visible = False
            mEditor = Nothing
            If blnFocus Then MyBase.Focus()
        End Sub

        ''' <summary>セルの値や色が変わった: 編集中のセルならエディタへ写し、再描画する</summary>
        Friend Sub subCellChanged(c As Cell)
            If c Is mEditCell Then subSyncEditor(mEditor)
            If TypeOf c.mSection Is ColumnHeaderSection Then mHead.Invalidate() Else mCanvas.Invalidate()
        End Sub

        ''' <summary>チェックボックス/ボタンのクリック。ハンドラが値を変えなければ自分で反転する。</summary>
        Private Sub subClick(c As Cell)
            Dim objOld As Object = c.Value
            RaiseEvent CellContentClick(Me, New CellEventArgs(c.mSection.mIndex, c.Name))
            Dim chk As CheckBoxCell = TryCast(c, CheckBoxCell)
            If chk IsNot Nothing AndAlso Not mReadOnly AndAlso Object.Equals(objOld, c.Value) Then
                chk.Value = If(chk.pChecked, CObj(False), If(chk.TrueValue, True))
            End If
        End Sub
#End Region

#Region " キー・マウス・フォーカス "
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If mCur IsNot Nothing Then
                Dim act As IAction = Nothing
                If ShortcutKeyManager.mKeys.TryGetValue(keyData, act) Then
                    act.Execute(Me)
                    Return True
                End If
                Select Case keyData
                    Case Keys.Tab, Keys.Shift Or Keys.Tab
                        fncMoveTab(If(keyData = Keys.Tab, 1, -1))
                        Return True
                    Case Keys.Up, Keys.Down
                        fncMoveRow(If(keyData = Keys.Up, -1, 1))
                        Return True
                    Case Keys.Space
                        If mEditCell Is Nothing AndAlso (TypeOf mCur Is CheckBoxCell OrElse TypeOf mCur Is ButtonCell) Then
                            subClick(mCur)
                            Return True
                        End If
                End Select
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>KeyDown で届いた登録キー（ProcessCmdKey を通らない時）</summary>
        Private Sub subEditorKeyDown(sender As Object, e As KeyEventArgs)
            Dim act As IAction = Nothing
            If ShortcutKeyManager.mKeys.TryGetValue(e.KeyData, act) Then
                e.Handled = True
                e.SuppressKeyPress = True
                act.Execute(Me)
            End If
        End Sub

        ''' <summary>コードからのフォーカス: Focus だけでは入らない時も、現在セル（無ければ先頭セル）へ入る</summary>
        Public Shadows Function Focus() As Boolean
            MyBase.Focus()
            If mCur Is Nothing Then fncMoveFirst() Else subBeginEdit()
            Return ContainsFocus
        End Function

        ''' <summary>外からフォーカスが来た: 現在セルが無ければ先頭セルへ、あれば編集を続ける</summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If mCur Is Nothing Then fncMoveFirst() Else subBeginEdit()
        End Sub

        ''' <summary>グリッドを離れた時も現在セルを検証・確定してエディタを閉じる（クリックで戻るとセルから入り直して全選択。取り消されたらキャレットのセルへ戻す）</summary>
        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            If mRefocus Then Return
            Dim blnOK As Boolean = fncLeave()
            If Not IsHandleCreated Then Return
            If blnOK Then BeginInvoke(New MethodInvoker(Sub() If Not ContainsFocus Then subHideEditor())) : Return
            mRefocus = True
            BeginInvoke(New MethodInvoker(Sub()
                                              mRefocus = False
                                              If mEditor Is Nothing Then Focus() Else mEditor.Focus() : subSelectAll()
                                          End Sub))
        End Sub

        Private Sub subMouseDown(sender As Object, e As MouseEventArgs)
            Dim c As Cell = fncHit(e.Location)
            If c IsNot Nothing AndAlso fncMoveTo(c, False) AndAlso (TypeOf c Is CheckBoxCell OrElse TypeOf c Is ButtonCell) Then subClick(c)
            If Not ContainsFocus Then Focus()
        End Sub

        Private Sub subMouseMove(sender As Object, e As MouseEventArgs)
            Dim c As Cell = fncHit(e.Location)
            If c Is mMouseCell Then Return
            mMouseCell = c
            mTip.SetToolTip(mCanvas, If(c Is Nothing, "", c.ToolTipText))
            If c IsNot Nothing Then RaiseEvent CellMouseEnter(Me, New CellEventArgs(c.mSection.mIndex, c.Name))
        End Sub

        Private Function fncHit(pt As Point) As Cell
            If pRowH = 0 Then Return Nothing
            Dim i As Integer = pt.Y \ pRowH
            If i < 0 OrElse i >= mRows.Count Then Return Nothing
            Return mRows(i).Cells.FirstOrDefault(Function(c) fncCellRect(c).Contains(pt))
        End Function
#End Region

#Region " 描画 "
        ''' <summary>行のセルのキャンバス上の位置（見出しセルは見出し上の位置）</summary>
        Private Function fncCellRect(c As Cell) As Rectangle
            Return New Rectangle(c.Location.X, c.Location.Y + Math.Max(0, c.mSection.mIndex) * pRowH, c.Size.Width, c.Size.Height)
        End Function

        Private Sub subPaintRows(sender As Object, e As PaintEventArgs)
            If pRowH = 0 Then Return
            Dim r0 As Integer = Math.Max(0, e.ClipRectangle.Top \ pRowH)
            Dim r1 As Integer = Math.Min(mRows.Count - 1, e.ClipRectangle.Bottom \ pRowH)
            For i As Integer = r0 To r1
                For Each c As Cell In mRows(i).Cells
                    subPaintCell(e.Graphics, c, fncCellRect(c))
                Next
                e.Graphics.DrawLine(Pens.Black, 0, (i + 1) * pRowH - 1, mCanvas.Width, (i + 1) * pRowH - 1)
            Next
        End Sub

        Private Sub subPaintHead(sender As Object, e As PaintEventArgs)
            e.Graphics.TranslateTransform(mBody.AutoScrollPosition.X, 0)
            Dim y As Integer = 0
            For Each s As ColumnHeaderSection In ColumnHeaders.mList
                For Each c As Cell In s.Cells
                    subPaintCell(e.Graphics, c, New Rectangle(c.Location.X, c.Location.Y + y, c.Size.Width, c.Size.Height))
                Next
                y += s.Height
            Next
        End Sub

        Private Sub subPaintCell(g As Graphics, c As Cell, rc As Rectangle)
            Dim st As CellStyle = c.Style
            Dim alt As CellStyle = AlternatingRowsDefaultCellStyle
            ' Odd rows change colour here only when the alternating style has GradientColors and a
            ' gradient style other than None or Solid, and then only GradientColors(0) is used;
            ' the alternating style's BackColor and its other members are never read. In MultiRow,
            ' the alternating style's BackColor applies to alternate rows as it is set.
            Dim blnAlt As Boolean = c.mSection.mIndex Mod 2 = 1 AndAlso alt.GradientColors IsNot Nothing AndAlso alt.GradientColors.Length > 0 AndAlso
                Not {GradientStyle.None, GradientStyle.Solid}.Contains(If(st.pGradSet, st.GradientStyle, alt.GradientStyle))
            Dim back As Color
            If Not c.Enabled AndAlso Not st.DisabledBackColor.IsEmpty Then
                back = st.DisabledBackColor
            ElseIf blnAlt Then
                back = alt.GradientColors(0)
            ElseIf Not c.Enabled Then
                back = SystemColors.Control
            ElseIf Not st.BackColor.IsEmpty Then
                back = st.BackColor
            Else
                back = If(c.pCanFocus, SystemColors.Window, SystemColors.Control)
            End If
            Dim fore As Color = If(c.Enabled, If(st.ForeColor.IsEmpty, SystemColors.WindowText, st.ForeColor),
                                   If(st.DisabledForeColor.IsEmpty, SystemColors.GrayText, st.DisabledForeColor))
            Using br As New SolidBrush(back)
                g.FillRectangle(br, rc)
            End Using
            If TypeOf c Is CheckBoxCell Then
                ControlPaint.DrawCheckBox(g, New Rectangle(rc.X + (rc.Width - 13) \ 2, rc.Y + (rc.Height - 13) \ 2, 13, 13),
                    If(DirectCast(c, CheckBoxCell).pChecked, ButtonState.Checked, ButtonState.Normal) Or If(c.Enabled, ButtonState.Normal, ButtonState.Inactive))
            Else
                If TypeOf c Is ButtonCell Then ControlPaint.DrawButton(g, rc, If(c.Enabled, ButtonState.Normal, ButtonState.Inactive))
                Dim flg As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or
                    {TextFormatFlags.Left, TextFormatFlags.HorizontalCenter, TextFormatFlags.Right}(st.TextAlign)
                If st.WordWrap = MultiRowTriState.True AndAlso Not c.pCanFocus Then flg = flg Or TextFormatFlags.WordBreak
                TextRenderer.DrawText(g, c.fncText(), If(st.Font, Font), Rectangle.Inflate(rc, -2, 0), fore, flg)
            End If
            If Not c.pCanFocus Then
                ControlPaint.DrawBorder(g, rc, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            ElseIf TypeOf st.Border Is Border Then
                Dim b As Border = DirectCast(st.Border, Border)
                subLine(g, b.Top.mColor, rc.Left, rc.Top, rc.Right - 1, rc.Top)
                subLine(g, b.Left.mColor, rc.Left, rc.Top, rc.Left, rc.Bottom - 1)
                subLine(g, b.Right.mColor, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                subLine(g, b.Bottom.mColor, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End If
            If c Is mCur Then
                Using pn As New Pen(SystemColors.Highlight, 2)
                    g.DrawRectangle(pn, rc.X + 1, rc.Y + 1, rc.Width - 2, rc.Height - 2)
                End Using
            End If
        End Sub

        Private Sub subLine(g As Graphics, col As Color, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
            If col.IsEmpty Then Return
            Using pn As New Pen(col)
                g.DrawLine(pn, x1, y1, x2, y2)
            End Using
        End Sub
#End Region

    End Class

    ''' <summary>数値エディタ: スピンボタンを出さず、Mono では中の文字欄のダブルクリックを自分の DoubleClick にする</summary>
    Friend Class clsNum
        Inherits NumericUpDown
        Public Sub New()
            For Each c As Control In Controls
                If Not TypeOf c Is TextBoxBase Then
                    c.Visible = False
                ElseIf Type.GetType("Mono.Runtime") IsNot Nothing Then
                    AddHandler c.DoubleClick, Sub(s, e) OnDoubleClick(e)
                End If
            Next
        End Sub
    End Class

    ''' <summary>ちらつかない描画用パネル</summary>
    Friend Class clsPanel
        Inherits Panel
        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub
    End Class

End Namespace
