' Stand-in for the in-house FrmMT2_SYOHN_GET.dll: the product list (SYOHN) of a store on the
' database stand-in.
Imports Oracle.DataAccess.Client

Namespace FrmMT2_SYOHN_GET

    ''' <summary>
    ''' Set the mIn* fields, ShowDialog; mblnOutFlag tells whether a product was chosen (mlngOutCD = JAN).
    ''' The list is of store mintInTenpo; the search box narrows it by JAN, name or article number.
    ''' </summary>
    Public Class mFrmMT2_SYOHN_GET
        Inherits Form

        Public mcnnMate As OracleConnection
        Public mobjCmn As clsCommDB.mclsCommDB

        ' input
        Public mintInKaisya As Integer
        Public mintInTenpo As Integer
        Public mblnInColorNameType As Boolean   ' True: colour is the name in COLOR, else COLONO of SNAME 8
        Public mblnInSizeNameType As Boolean    ' True: size is the name in SSIZE, else SIZENO of SNAME 6
        Public mbln初期表示 As Boolean          ' True: list at once; False: list on 検索

        ' output
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long

        Private ReadOnly mstrCols() As String = {"CD", "NM", "HINBAN", "COLOR", "SSIZE", "DKIN", "UKIN"}
        Private ReadOnly mstrHeads() As String = {"JANコード", "商品名", "品番", "カラー", "サイズ", "原単価", "売単価"}

        Private ReadOnly pnlCond As New Panel With {.Name = "pnlCond", .Dock = DockStyle.Top, .Height = 34}
        Private ReadOnly txtSearch As New TextBox With {.Name = "txtSearch", .Location = New Point(90, 6), .Width = 250}
        Private WithEvents btnSearch As New Button With {.Name = "btnSearch", .Text = "検索", .Location = New Point(350, 5)}
        Private WithEvents dgvList As New DataGridView With {.Name = "dgvList", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
            .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False}
        Private ReadOnly pnlButtons As New Panel With {.Name = "pnlButtons", .Dock = DockStyle.Bottom, .Height = 40}
        Private WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(500, 8)}
        Private WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ", .Location = New Point(590, 8),
                                                         .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "商品検索"
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            Size = New Size(700, 480)
            For i As Integer = 0 To mstrCols.Length - 1
                dgvList.Columns.Add(mstrCols(i), mstrHeads(i))
                dgvList.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                dgvList.Columns(i).Width = 80
            Next
            dgvList.Columns("CD").Width = 110
            dgvList.Columns("NM").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            pnlCond.Controls.AddRange({New Label With {.Text = "JAN/名称/品番:", .Location = New Point(4, 9), .AutoSize = True}, txtSearch, btnSearch})
            pnlButtons.Controls.AddRange({btnOK, btnCancel})
            Controls.AddRange({pnlCond, pnlButtons, dgvList})
            dgvList.BringToFront()
            CancelButton = btnCancel
        End Sub

        ''' <summary>Shows the dialog, listing the store's products at once when mbln初期表示.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mblnOutFlag = False
            mlngOutCD = 0
            dgvList.Rows.Clear()
            If mbln初期表示 Then
                subList()
                ActiveControl = dgvList
            Else
                ActiveControl = txtSearch
            End If
            Return MyBase.ShowDialog()
        End Function

        Private Sub subList()
            Dim strKey As String = txtSearch.Text.Trim()
            Dim strSQL As String = "SELECT A.CD, A.NM, A.HINBAN, " &
                If(mblnInColorNameType, "A.COLOR", "C.NM") & " AS COLOR, " &
                If(mblnInSizeNameType, "A.SSIZE", "S.NM") & " AS SSIZE, A.DKIN, A.UKIN" &
                " FROM SYOHN A" &
                " LEFT JOIN SNAME C ON C.KAISYA = A.KAISYA AND C.MAIN = 8 AND C.SUB = A.COLONO" &
                " LEFT JOIN SNAME S ON S.KAISYA = A.KAISYA AND S.MAIN = 6 AND S.SUB = A.SIZENO" &
                " WHERE A.KAISYA = :KAISYA AND A.TENPO = :TENPO AND A.DELDATE = 0"
            If strKey <> "" Then strSQL &= " AND (A.CD || '' LIKE :KEY OR A.NM LIKE :KEY OR A.HINBAN LIKE :KEY)"
            strSQL &= " ORDER BY A.CD"

            dgvList.Rows.Clear()
            Try
                Using cmd As New OracleCommand(strSQL, mcnnMate)
                    cmd.Parameters.Add("KAISYA", mintInKaisya)
                    cmd.Parameters.Add("TENPO", mintInTenpo)
                    If strKey <> "" Then cmd.Parameters.Add("KEY", "%" & strKey & "%")
                    Using dr As OracleDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            dgvList.Rows.Add(mstrCols.Select(Function(c) If(IsDBNull(dr(c)), "", dr(c))).ToArray())
                        End While
                    End Using
                End Using
            Catch ex As Exception
                If mobjCmn IsNot Nothing Then mobjCmn.psbログ出力ERR("FrmMT2_SYOHN_GET", strSQL, ex)
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
            subList()
            ActiveControl = dgvList
        End Sub

        ''' <summary>The chosen row: the selected one, else the current one.</summary>
        Private Sub subChoose()
            Dim row As DataGridViewRow = If(dgvList.SelectedRows.Count > 0, dgvList.SelectedRows(0), dgvList.CurrentRow)
            If row Is Nothing Then Exit Sub
            mlngOutCD = CLng(row.Cells("CD").Value)
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            subChoose()
        End Sub

        Private Sub dgvList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            If e.RowIndex >= 0 Then subChoose()
        End Sub

        ''' <summary>Enter in the list chooses, in the search box searches; Esc cancels.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                If ActiveControl Is dgvList Then
                    subChoose()
                    Return True
                ElseIf ActiveControl Is txtSearch Then
                    btnSearch.PerformClick()
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
