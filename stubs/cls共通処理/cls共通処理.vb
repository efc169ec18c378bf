' Stand-in for the in-house cls共通処理.dll: shared helpers (number and text checks, rounding and tax,
' the master lists behind the combos, the calendar) on the database stand-in.
' There is no parameter for the connection: the helpers use the common object last started or opened,
' clsCommDB.mclsCommDB.mobjLast (its mcnnMate and Xml初期設定.Xml会社).
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Text
Imports Oracle.DataAccess.Client

Namespace cls共通処理

    Public Module mod共通処理

        '共通メッセージ
        Public gstrMsg商品未登録 As String = "商品マスタに登録されていません。"
        Public gstrMsg部門未登録 As String = "部門マスタに登録されていません。"
        Public gstrMsg税区分不正 As String = "税区分データが不正です。"
        Public gstrMsg仕入先不一致 As String = "仕入先区分が異なります。登録しますか？"

        'マスター一覧（CD, NM）：読込み前も空の表がある
        Public gdtbTENPO As DataTable = fncNewTable("TENPO")
        Public gdtbSIIRE As DataTable = fncNewTable("SIIRE")
        Public gdtbTANTO As DataTable = fncNewTable("TANTO")
        Public gdtbBUMON As DataTable = fncNewTable("BUMON")
        Public gdtbMAKER As DataTable = fncNewTable("MAKER")
        Public gdtb季節 As DataTable = fncNewTable("季節")
        Public gdtbColor As DataTable = fncNewTable("Color")
        Public gdtbSIZE As DataTable = fncNewTable("SIZE")
        Public gdtbCM As DataTable = fncNewTable("CM")

        Private Const C_未登録 As String = "未登録"
        Private ReadOnly mencSJIS As Encoding = fncSJIS()

#Region "マスター一覧"
        Private Function fncNewTable(strName As String) As DataTable
            Dim dtb As New DataTable(strName)
            dtb.Columns.Add("CD", GetType(Long))
            dtb.Columns.Add("NM", GetType(String))
            Return dtb
        End Function

        ''' <summary>Rows (CD, NM) of strSQL for the company, in the SQL's order; empty on no connection or error (logged).</summary>
        Private Function fncLoadList(strName As String, strSQL As String, Optional intMain As Integer = 0) As DataTable
            Dim dtb As DataTable = fncNewTable(strName)
            Dim objCommDB As clsCommDB.mclsCommDB = clsCommDB.mclsCommDB.mobjLast
            If objCommDB Is Nothing OrElse objCommDB.mcnnMate Is Nothing Then Return dtb
            Try
                Using cmd As New OracleCommand(strSQL, objCommDB.mcnnMate)
                    cmd.Parameters.Add("KAISYA", objCommDB.Xml初期設定.Xml会社)
                    If strSQL.Contains(":MAIN") Then cmd.Parameters.Add("MAIN", intMain)
                    Using dr As OracleDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            dtb.Rows.Add(CLng(dr("CD")), dr("NM").ToString)
                        End While
                    End Using
                End Using
            Catch ex As Exception
                objCommDB.psbログ出力ERR(objCommDB.mstrPGMID, strSQL, ex)
            End Try
            Return dtb
        End Function

        Private Function fncLoadMaster(strTable As String, cbo As ComboBox) As DataTable
            Dim dtb As DataTable = fncLoadList(strTable, "SELECT CD, NM FROM " & strTable & " WHERE KAISYA = :KAISYA ORDER BY CD")
            subFillCombo(cbo, dtb)
            Return dtb
        End Function

        ''' <summary>One item "CD NM" per row, in the table's order (the handlers use SelectedIndex as the row).</summary>
        Private Sub subFillCombo(cbo As ComboBox, dtb As DataTable)
            If cbo Is Nothing Then Exit Sub
            cbo.BeginUpdate()
            cbo.Items.Clear()
            For Each dr As DataRow In dtb.Rows
                cbo.Items.Add(dr("CD").ToString & " " & dr("NM").ToString)
            Next
            cbo.EndUpdate()
        End Sub

        Public Sub subMF_Index_Get_Tenpo(cbo As ComboBox)
            gdtbTENPO = fncLoadMaster("TENPO", cbo)
        End Sub

        Public Sub subMF_Index_Get_Siire(cbo As ComboBox)
            gdtbSIIRE = fncLoadMaster("SIIRE", cbo)
        End Sub

        Public Sub subMF_Index_Get_Tanto(cbo As ComboBox)
            gdtbTANTO = fncLoadMaster("TANTO", cbo)
        End Sub

        Public Sub subMF_Index_Get_Bumon(cbo As ComboBox)
            gdtbBUMON = fncLoadMaster("BUMON", cbo)
        End Sub

        Public Sub subMF_Index_Get_Maker(cbo As ComboBox)
            gdtbMAKER = fncLoadMaster("MAKER", cbo)
        End Sub

        ''' <summary>The other-name list of one main number (CD = SUB, NM) into dtb and the combo.</summary>
        Public Sub subMF_Index_Get_その他名(ByRef dtb As DataTable, intMain As Integer, cbo As ComboBox)
            dtb = fncLoadList("SNAME" & intMain.ToString,
                              "SELECT SUB AS CD, NM FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN ORDER BY SUB", intMain)
            subFillCombo(cbo, dtb)
        End Sub

        ''' <summary>NM of the row whose CD equals objCD (compared as numbers), or "未登録".</summary>
        Public Function fncGetNM_MyTable(dtb As DataTable, objCD As Object) As String
            Dim decCD As Decimal
            Dim decRow As Decimal
            If dtb Is Nothing OrElse Not fncToDecimal(objCD, decCD) Then Return C_未登録
            For Each dr As DataRow In dtb.Rows
                If fncToDecimal(dr("CD"), decRow) AndAlso decRow = decCD Then Return dr("NM").ToString
            Next
            Return C_未登録
        End Function
#End Region

#Region "数値変換"
        ''' <summary>Text or value to a number, ignoring "," "/" ":" ; a date text with "/" gives yyyymmdd.</summary>
        Private Function fncToDecimal(objValue As Object, ByRef decValue As Decimal) As Boolean
            Dim strValue As String
            Dim dte As Date
            decValue = 0
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
            If TypeOf objValue Is Date Then
                decValue = CDec(CDate(objValue).ToString("yyyyMMdd"))
                Return True
            End If
            strValue = Convert.ToString(objValue, CultureInfo.InvariantCulture).Trim()
            ' 日付文字列（CStr(Date) の書式は実行環境の書式による）
            If strValue.Contains("/") AndAlso Date.TryParse(strValue, dte) Then
                decValue = CDec(dte.ToString("yyyyMMdd"))
                Return True
            End If
            strValue = strValue.Replace(",", "").Replace("/", "").Replace(":", "")
            Return Decimal.TryParse(strValue, NumberStyles.Number, CultureInfo.InvariantCulture, decValue)
        End Function

        Public Function fncCheck_CInt(objValue As Object) As Integer
            Dim decValue As Decimal
            If fncToDecimal(objValue, decValue) AndAlso decValue >= Integer.MinValue AndAlso decValue <= Integer.MaxValue Then
                Return CInt(Decimal.Truncate(decValue))
            End If
            Return 0
        End Function

        Public Function fncCheck_CLng(objValue As Object) As Long
            Dim decValue As Decimal
            If fncToDecimal(objValue, decValue) AndAlso decValue >= Long.MinValue AndAlso decValue <= Long.MaxValue Then
                Return CLng(Decimal.Truncate(decValue))
            End If
            Return 0
        End Function
#End Region

#Region "端数・税"
        ''' <summary>Rounds to intDigits places: 0 四捨五入, 1 切上, 2 切捨 (away from / toward zero).</summary>
        Public Function fncRound(decValue As Decimal, intDigits As Integer, intMode As Integer) As Decimal
            Dim decScale As Decimal = CDec(10 ^ intDigits)
            Dim decAbs As Decimal = Math.Abs(decValue) * decScale
            Select Case intMode
                Case 1 : decAbs = Decimal.Ceiling(decAbs)
                Case 2 : decAbs = Decimal.Truncate(decAbs)
                Case Else : decAbs = Decimal.Floor(decAbs + 0.5D)
            End Select
            Return Math.Sign(decValue) * decAbs / decScale
        End Function

        ''' <summary>The base plus decRate % of it, the percentage rounded by intHasu.</summary>
        Public Function fncGetパーセント歩積み額(decKin As Decimal, intHasu As Integer, decRate As Decimal) As Decimal
            Return decKin + fncRound(decKin * decRate / 100D, 0, intHasu)
        End Function

        ''' <summary>The tax rate (percent) in force on intDate: the TAXMF row of the company with the latest SDATE &lt;= intDate; 0 when none.</summary>
        Private Function fncGet税率(intDate As Integer) As Decimal
            Const C_SQL As String = "SELECT TAXRITU FROM TAXMF WHERE KAISYA = :KAISYA AND SDATE <= :SDATE ORDER BY SDATE DESC"
            Dim objCommDB As clsCommDB.mclsCommDB = clsCommDB.mclsCommDB.mobjLast
            If objCommDB Is Nothing OrElse objCommDB.mcnnMate Is Nothing Then Return 0
            Try
                Using cmd As New OracleCommand(C_SQL, objCommDB.mcnnMate)
                    cmd.Parameters.Add("KAISYA", objCommDB.Xml初期設定.Xml会社)
                    cmd.Parameters.Add("SDATE", intDate)
                    Using dr As OracleDataReader = cmd.ExecuteReader()
                        If dr.Read() Then Return CDec(dr("TAXRITU"))
                    End Using
                End Using
            Catch ex As Exception
                objCommDB.psbログ出力ERR(objCommDB.mstrPGMID, C_SQL, ex)
            End Try
            Return 0
        End Function

        ''' <summary>Tax-inclusive amount at the rate of intDate, rounded by intHasu (TAXMF has no department rate: intBumon unused).</summary>
        Public Function fncGet税込額(decKin As Decimal, intHasu As Integer, intBumon As Integer, intDate As Integer) As Decimal
            Return fncRound(decKin * (100D + fncGet税率(intDate)) / 100D, 0, intHasu)
        End Function

        ''' <summary>Tax-exclusive amount of a tax-inclusive one at the rate of intDate, rounded by intHasu.</summary>
        Public Function fncGet税抜額(decKin As Decimal, intHasu As Integer, intBumon As Integer, intDate As Integer) As Decimal
            Return fncRound(decKin * 100D / (100D + fncGet税率(intDate)), 0, intHasu)
        End Function
#End Region

#Region "文字列"
        Private Function fncSJIS() As Encoding
            Try
                Return Encoding.GetEncoding(932)
            Catch
                Return Nothing      'I18N.CJK が無い Mono：下の規則で数える
            End Try
        End Function

        ''' <summary>Bytes of one character in Shift_JIS (without the encoding: ASCII and half-width kana 1, others 2).</summary>
        Private Function fncByteLen(chr As Char) As Integer
            If mencSJIS IsNot Nothing Then Return mencSJIS.GetByteCount(New Char() {chr})
            If AscW(chr) < &H80 OrElse (AscW(chr) >= &HFF61 AndAlso AscW(chr) <= &HFF9F) Then Return 1
            Return 2
        End Function

        ''' <summary>Cuts strValue to at most intBytes Shift_JIS bytes without splitting a 2-byte character.</summary>
        Public Function fncTrimByteSize(strValue As String, intBytes As Integer) As String
            Dim intLen As Integer = 0
            If strValue Is Nothing Then Return ""
            For i As Integer = 0 To strValue.Length - 1
                intLen += fncByteLen(strValue(i))
                If intLen > intBytes Then Return strValue.Substring(0, i)
            Next
            Return strValue
        End Function

        ''' <summary>True when strValue holds a 2-byte (full-width) character.</summary>
        Public Function fncCheck_2ByteStr(strValue As String) As Boolean
            If strValue Is Nothing Then Return False
            For Each chr As Char In strValue
                If fncByteLen(chr) >= 2 Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' Checks a typed JAN: digits only, and for 8 or 13 digits the modulus-10 check digit (other
        ''' lengths are in-house codes). 0 = good, -1 = bad (message unless blnNoMsg).
        ''' </summary>
        Public Function fncCheckJAN_Tool(strJAN As String, blnNoMsg As Boolean) As Integer
            Dim strMsg As String = ""
            Dim strValue As String = If(strJAN, "").Trim()
            Dim intSum As Integer = 0

            If strValue = "" OrElse strValue.Any(Function(c) c < "0"c OrElse c > "9"c) Then
                strMsg = "ＪＡＮコードは数字で入力して下さい。"
            ElseIf strValue.Length = 8 OrElse strValue.Length = 13 Then
                ' 右から（チェックデジットを除き）奇数桁×3＋偶数桁×1
                For i As Integer = strValue.Length - 2 To 0 Step -1
                    intSum += (AscW(strValue(i)) - AscW("0"c)) * If((strValue.Length - 2 - i) Mod 2 = 0, 3, 1)
                Next
                If (10 - intSum Mod 10) Mod 10 <> AscW(strValue(strValue.Length - 1)) - AscW("0"c) Then
                    strMsg = "ＪＡＮコードのチェックデジットが正しくありません。"
                End If
            End If

            If strMsg = "" Then Return 0
            If Not blnNoMsg Then MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Function
#End Region

#Region "プリンター・カレンダー"
        ''' <summary>The printer name to show: strPrinter when installed, else the default printer, else "".</summary>
        Public Function fncCheckPrinter(strPrinter As String) As String
            Try
                If strPrinter <> "" Then
                    For Each strName As String In PrinterSettings.InstalledPrinters
                        If strName = strPrinter Then Return strPrinter
                    Next
                End If
                Dim ps As New PrinterSettings
                If ps.IsValid Then Return If(ps.PrinterName, "")
            Catch
                ' プリンター無し
            End Try
            Return ""
        End Function

        ''' <summary>
        ''' A modal calendar for a date box (objTarget), starting on its date. OK / Enter writes the
        ''' picked date as yyyy/MM/dd and returns True; Cancel / Esc returns False.
        ''' </summary>
        Public Function subShowCalendar(objTarget As Object, frmOwner As Form) As Boolean
            Dim ctl As Control = TryCast(objTarget, Control)
            Dim dteStart As Date = Date.Today
            Dim dte As Date
            If ctl Is Nothing Then Return False
            If Date.TryParseExact(fncCheck_CInt(ctl.Text).ToString("00000000"), "yyyyMMdd",
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, dte) Then dteStart = dte

            Using frm As New Form, cal As New MonthCalendar, btnOK As New Button, btnCancel As New Button
                cal.Name = "mcalDate"
                cal.MaxSelectionCount = 1
                cal.Location = New Point(8, 8)
                cal.SetDate(dteStart)
                btnOK.Name = "btnOK"
                btnOK.Text = "OK"
                btnOK.DialogResult = DialogResult.OK
                btnCancel.Name = "btnCancel"
                btnCancel.Text = "キャンセル"
                btnCancel.DialogResult = DialogResult.Cancel
                frm.Controls.AddRange(New Control() {cal, btnOK, btnCancel})
                btnCancel.Location = New Point(cal.Right - btnCancel.Width, cal.Bottom + 8)
                btnOK.Location = New Point(btnCancel.Left - btnOK.Width - 8, btnCancel.Top)
                frm.ClientSize = New Size(cal.Right + 8, btnOK.Bottom + 8)
                frm.Text = "カレンダー"
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.MinimizeBox = False
                frm.MaximizeBox = False
                frm.ShowInTaskbar = False
                frm.StartPosition = FormStartPosition.CenterParent
                frm.AcceptButton = btnOK
                frm.CancelButton = btnCancel
                AddHandler cal.KeyDown, Sub(s, e)
                                            If e.KeyCode = Keys.Enter Then frm.DialogResult = DialogResult.OK
                                            If e.KeyCode = Keys.Escape Then frm.DialogResult = DialogResult.Cancel
                                        End Sub
                frm.ActiveControl = cal

                If frm.ShowDialog(frmOwner) <> DialogResult.OK Then Return False
                ctl.Text = cal.SelectionStart.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
                Return True
            End Using
        End Function
#End Region

    End Module

End Namespace
