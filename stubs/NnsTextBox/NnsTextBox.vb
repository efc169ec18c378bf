' Stand-in for the in-house NnsTextBox.dll: validating text box (number, date or free text with range check).
Imports System.ComponentModel
Imports System.Globalization

Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        '文字種
        Public Enum CHAR_MODE
            UseAll
        End Enum

        '入力種別
        Public Enum USE_MODE
            UseString
            UseNum
            UseDate
        End Enum

        '全ボックス共通の離脱チェック可否（F1/F3/F13 のマウスオーバー中は False）
        Public Shared NnsExitCheckSh As Boolean = True

        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.UseAll
        Public Property NnsMode As USE_MODE = USE_MODE.UseString
        Public Property NnsDecimal As Integer = 0
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean = False
        Public Property NnsExitCheck As Boolean = False
        Public Property NnsFormat As String = ""
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal = 99999999D
        Public Property NnsMinValue As Decimal = 0D
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean = False
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean = False
        Public Property Nnsﾏｲﾅｽ As Boolean = False

        Private mblnMouseSel As Boolean         'クリックでの入場時に全選択する

        Protected Overrides Sub OnEnter(e As EventArgs)
            '編集用に桁区切りを外す
            If NnsMode = USE_MODE.UseNum AndAlso NnsFormat <> "" AndAlso Not [ReadOnly] Then
                Dim strWork As String = Text.Replace(",", "")
                If strWork <> Text Then Text = strWork
            End If
            mblnMouseSel = NnsSelAll
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If NnsSelAll Then SelectAll()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mblnMouseSel AndAlso SelectionLength = 0 Then SelectAll()
            mblnMouseSel = False
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)                 'フォーム側の KeyDown を先に
            mblnMouseSel = False
            'Enter で次のコントロールへ（フォーム側で既に移動していれば何もしない）
            If e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None AndAlso NnsNextFocus _
               AndAlso Not e.Handled AndAlso Focused Then
                e.Handled = True
                e.SuppressKeyPress = True
                Dim ctlTop As Control = FindForm()
                If ctlTop Is Nothing Then ctlTop = Parent
                If ctlTop IsNot Nothing Then ctlTop.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Exit Sub
            If NnsOnlyChar <> "" AndAlso NnsOnlyChar.IndexOf(e.KeyChar) < 0 Then
                e.Handled = True
                Exit Sub
            End If
            Select Case NnsMode
                Case USE_MODE.UseNum
                    If Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <= "9"c Then Exit Sub
                    If e.KeyChar = "-"c AndAlso fncMinusOK() Then Exit Sub
                    If e.KeyChar = "."c AndAlso NnsDecimal > 0 Then Exit Sub
                    e.Handled = True
                Case USE_MODE.UseDate
                    If Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <= "9"c Then Exit Sub
                    If e.KeyChar = "/"c Then Exit Sub
                    e.Handled = True
            End Select
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If NnsExitCheck AndAlso NnsExitCheckSh AndAlso Not [ReadOnly] Then
                If fncCheck() Then
                    NnsErrValue = False
                Else
                    NnsErrValue = True
                    If NnsMsg <> "" Then
                        MessageBox.Show(Me, NnsMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        Beep()
                    End If
                    SelectAll()
                    e.Cancel = True
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        '負数入力可（ﾏｲﾅｽ指定か最小値が負）
        Private Function fncMinusOK() As Boolean
            Return Nnsﾏｲﾅｽ OrElse NnsMinValue < 0
        End Function

        '入力値チェックと表示形式への整形。True = OK
        Private Function fncCheck() As Boolean
            If Text = "" AndAlso NnsDefault <> "" Then Text = NnsDefault
            If Text = "" Then Return True

            Select Case NnsMode
                Case USE_MODE.UseNum
                    Dim strWork As String = Text.Replace(",", "")
                    Dim decVal As Decimal
                    If Not Decimal.TryParse(strWork, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint,
                                            CultureInfo.InvariantCulture, decVal) Then Return False
                    If decVal < 0 AndAlso Not fncMinusOK() Then Return False
                    If Math.Round(decVal, Math.Max(NnsDecimal, 0)) <> decVal Then Return False
                    '0 は未入力扱い（発注伝番の "0" = 発注なし）
                    If decVal <> 0 AndAlso (decVal < NnsMinValue OrElse NnsMaxValue < decVal) Then Return False
                    If NnsFormat <> "" Then
                        Text = Format(decVal, NnsFormat)
                    ElseIf strWork <> Text Then
                        Text = strWork
                    End If

                Case USE_MODE.UseDate
                    Dim strWork As String = Text
                    Dim dtmVal As Date
                    If strWork.IndexOf("/"c) >= 0 Then
                        '区切り付き（2024/1/5 など）
                        If Not Date.TryParseExact(strWork, {"yyyy/M/d", "yyyy/MM/dd"}, CultureInfo.InvariantCulture,
                                                  DateTimeStyles.None, dtmVal) Then Return False
                    ElseIf Not Date.TryParseExact(strWork, "yyyyMMdd", CultureInfo.InvariantCulture,
                                                  DateTimeStyles.None, dtmVal) Then
                        Return False
                    End If
                    Dim intVal As Integer = dtmVal.Year * 10000 + dtmVal.Month * 100 + dtmVal.Day
                    If intVal < NnsMinValue OrElse NnsMaxValue < intVal Then Return False
                    Text = Format(intVal, If(NnsFormat <> "", NnsFormat, "0000/00/00"))

                Case Else
                    'バイト数超過分は切り捨て（Shift_JIS）
                    Dim encSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                    If encSJIS.GetByteCount(Text) > NnsMaxByte Then
                        Dim strWork As String = Text
                        Do While strWork <> "" AndAlso encSJIS.GetByteCount(strWork) > NnsMaxByte
                            strWork = strWork.Substring(0, strWork.Length - 1)
                        Loop
                        Text = strWork
                    End If
            End Select
            Return True
        End Function

    End Class

End Namespace
