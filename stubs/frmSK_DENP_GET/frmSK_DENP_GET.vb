' Stand-in for the in-house frmSK_DENP_GET.dll: the slip search dialog over order slips (HACYM)
' and purchase slips (SITZT) on the database stand-in.
Imports Oracle.DataAccess.Client

Namespace frmSK_DENP_GET

    ''' <summary>
    ''' Set the gintIn* fields, ShowDialog; gblnOutFlag tells whether a slip was chosen (gintOut*).
    ''' gintInDenpNo 33 lists order slips, 37 purchase slips; filters of 0 are left out.
    ''' </summary>
    Public Class mFrmSK_DENP_GET
        Inherits Form

        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB

        ' input
        Public gintInMode As Integer          ' 1 = single search (the only mode)
        Public gintInDenpNo As Integer
        Public gintInIKaisya As Integer
        Public gintIn区分 As Integer
        Public gintIn処理日付 As Integer
        Public gintIn伝票日付 As Integer      ' purchase slips only: order lines have no slip date
        Public gintIn店舗 As Integer
        Public glngIn担当者 As Long
        Public gintIn伝票番号 As Integer
        Public gintIn仕入先 As Integer

        ' output
        Public gblnOutFlag As Boolean
        Public gintOut処理日付 As Integer
        Public gintOut店舗 As Integer
        Public gintOut区分 As Integer
        Public gintOut仕入先 As Integer
        Public gintOut伝票日付 As Integer
        Public gintOut伝票番号 As Integer
        Public gintOut連番 As Integer

        Private ReadOnly mstrCols() As String = {"S_DATE", "TENPO", "KUBN", "SIIRE", "NM", "DDATE", "DENP", "SEQ", "KOSU"}
        Private ReadOnly mstrHeads() As String = {"処理日付", "店舗", "区分", "仕入先", "仕入先名", "伝票日付", "伝票番号", "連番", "数量"}
        Private mdtbList As New DataTable

        Private WithEvents dgvList As New DataGridView With {.Name = "dgvList", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
            .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False}
        Private ReadOnly pnlButtons As New Panel With {.Name = "pnlButtons", .Dock = DockStyle.Bottom, .Height = 40}
        Private WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(500, 8)}
        Private WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ", .Location = New Point(590, 8),
                                                         .DialogResult = DialogResult.Cancel}

        Public Sub New()
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            Size = New Size(700, 480)
            For i As Integer = 0 To mstrCols.Length - 1
                dgvList.Columns.Add(mstrCols(i), mstrHeads(i))
                dgvList.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                dgvList.Columns(i).Width = 70
            Next
            dgvList.Columns("NM").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            pnlButtons.Controls.AddRange({btnOK, btnCancel})
            Controls.AddRange({pnlButtons, dgvList})
            dgvList.BringToFront()
            CancelButton = btnCancel
        End Sub

        ''' <summary>Lists the slips the fields ask for and shows the dialog.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            gblnOutFlag = False
            Text = If(gintInDenpNo = 33, "発注伝票検索", "仕入伝票検索")
            subList()
            ActiveControl = dgvList
            Return MyBase.ShowDialog()
        End Function

        Private Sub subList()
            Dim strSQL As String
            If gintInDenpNo = 33 Then
                ' one row per order slip (its lines grouped)
                strSQL = "SELECT A.S_DATE, A.TENPO, A.KUBN, A.SIIRE, MAX(D.NM) AS NM, 0 AS DDATE, A.DENP, 0 AS SEQ, SUM(A.KOSU) AS KOSU" &
                         " FROM HACYM A LEFT JOIN SIIRE D ON D.KAISYA = A.KAISYA AND D.CD = A.SIIRE" &
                         " WHERE A.KAISYA = :KAISYA AND A.DELDATE = 0"
            Else
                strSQL = "SELECT A.S_DATE, A.TENPO, A.KUBN, A.SIIRE, D.NM, A.DDATE, A.DENP, A.SEQ, A.TKOSU AS KOSU" &
                         " FROM SITZT A LEFT JOIN SIIRE D ON D.KAISYA = A.KAISYA AND D.CD = A.SIIRE" &
                         " WHERE A.KAISYA = :KAISYA AND A.DELDATE = 0"
                If gintIn伝票日付 > 0 Then strSQL &= " AND A.DDATE = :DDATE"
            End If
            If gintIn区分 > 0 Then strSQL &= " AND A.KUBN = :KUBN"
            If gintIn処理日付 > 0 Then strSQL &= " AND A.S_DATE = :S_DATE"
            If gintIn店舗 > 0 Then strSQL &= " AND A.TENPO = :TENPO"
            If gintIn仕入先 > 0 Then strSQL &= " AND A.SIIRE = :SIIRE"
            If gintIn伝票番号 > 0 Then strSQL &= " AND A.DENP = :DENP"
            If glngIn担当者 > 0 Then strSQL &= " AND A.TANTO = :TANTO"
            If gintInDenpNo = 33 Then strSQL &= " GROUP BY A.S_DATE, A.TENPO, A.KUBN, A.SIIRE, A.DENP"
            strSQL &= " ORDER BY A.S_DATE DESC, A.DENP DESC"

            mdtbList = New DataTable
            dgvList.Rows.Clear()
            Try
                Using cmd As New OracleCommand(strSQL, mcnnMate)
                    cmd.Parameters.Add("KAISYA", gintInIKaisya)
                    If gintIn区分 > 0 Then cmd.Parameters.Add("KUBN", gintIn区分)
                    If gintInDenpNo <> 33 AndAlso gintIn伝票日付 > 0 Then cmd.Parameters.Add("DDATE", gintIn伝票日付)
                    If gintIn処理日付 > 0 Then cmd.Parameters.Add("S_DATE", gintIn処理日付)
                    If gintIn店舗 > 0 Then cmd.Parameters.Add("TENPO", gintIn店舗)
                    If gintIn仕入先 > 0 Then cmd.Parameters.Add("SIIRE", gintIn仕入先)
                    If gintIn伝票番号 > 0 Then cmd.Parameters.Add("DENP", gintIn伝票番号)
                    If glngIn担当者 > 0 Then cmd.Parameters.Add("TANTO", glngIn担当者)
                    cmd.Fill(mdtbList)
                End Using
                For Each dr As DataRow In mdtbList.Rows
                    dgvList.Rows.Add(mstrCols.Select(Function(c) If(IsDBNull(dr(c)), "", dr(c))).ToArray())
                Next
            Catch ex As Exception
                If gobjCommDB IsNot Nothing Then gobjCommDB.psbログ出力ERR("frmSK_DENP_GET", strSQL, ex)
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>The chosen row: the selected one, else the current one.</summary>
        Private Sub subChoose()
            Dim row As DataGridViewRow = If(dgvList.SelectedRows.Count > 0, dgvList.SelectedRows(0), dgvList.CurrentRow)
            If row Is Nothing Then Exit Sub
            Dim dr As DataRow = mdtbList.Rows(row.Index)
            gintOut処理日付 = CInt(dr("S_DATE"))
            gintOut店舗 = CInt(dr("TENPO"))
            gintOut区分 = CInt(dr("KUBN"))
            gintOut仕入先 = CInt(dr("SIIRE"))
            gintOut伝票日付 = CInt(dr("DDATE"))
            gintOut伝票番号 = CInt(dr("DENP"))
            gintOut連番 = CInt(dr("SEQ"))
            gblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            subChoose()
        End Sub

        Private Sub dgvList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            If e.RowIndex >= 0 Then subChoose()
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If keyData = Keys.Enter AndAlso ActiveControl Is dgvList Then
                subChoose()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
