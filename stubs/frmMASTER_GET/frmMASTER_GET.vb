' Stand-in for the in-house frmMASTER_GET.dll: the master list dialog (store, department, supplier,
' maker, other names, staff) on the database stand-in.
Imports System.Reflection
Imports Oracle.DataAccess.Client

Namespace frmMASTER_GET

    ''' <summary>
    ''' Set the mIn* fields, ShowDialog; mblnOutFlag tells whether a row was chosen (mlngOutCD, mstrOutNM).
    ''' Masters: 3 TENPO, 5 BUMON, 8 SIIRE, 9 MAKER, 14 TANTO, 13 SNAME of main mintInMasterSub.
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits Form

        Public mcnnMate As OracleConnection
        Public mobjCmn As clsCommDB.mclsCommDB

        ' input
        Public mintInKaisya As Integer
        Public mintInMaster As Integer
        Public mintInMasterSub As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean        ' no master of this program has a second condition
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long

        ' display order per master (SNAME 999/101-114): 0 code, 1 name
        Public intDispSort_03 As Integer
        Public intDispSort_04 As Integer
        Public intDispSort_05 As Integer
        Public intDispSort_06 As Integer
        Public intDispSort_07 As Integer
        Public intDispSort_08 As Integer
        Public intDispSort_09 As Integer
        Public intDispSort_10 As Integer
        Public intDispSort_14 As Integer
        Public intDispSort_22 As Integer
        Public intDispSort_23 As Integer
        Public intDispSort_1303 As Integer
        Public intDispSort_1306 As Integer
        Public intDispSort_1308 As Integer

        ' output
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""

        Private ReadOnly pnlCond As New Panel With {.Name = "pnlCond", .Dock = DockStyle.Top, .Height = 34}
        Private ReadOnly lblCond1 As New Label With {.Name = "lblCond1", .Location = New Point(8, 9), .AutoSize = True}
        Private ReadOnly txtFrom As New TextBox With {.Name = "txtFrom", .Location = New Point(90, 6), .Width = 80}
        Private ReadOnly txtTo As New TextBox With {.Name = "txtTo", .Location = New Point(200, 6), .Width = 80}
        Private WithEvents btnSearch As New Button With {.Name = "btnSearch", .Text = "検索", .Location = New Point(295, 5)}
        Private WithEvents dgvList As New DataGridView With {.Name = "dgvList", .Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
            .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False}
        Private ReadOnly pnlButtons As New Panel With {.Name = "pnlButtons", .Dock = DockStyle.Bottom, .Height = 40}
        Private WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(200, 8)}
        Private WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ", .Location = New Point(290, 8),
                                                         .DialogResult = DialogResult.Cancel}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            Size = New Size(400, 475)
            dgvList.Columns.Add("CD", "コード")
            dgvList.Columns.Add("NM", "名称")
            dgvList.Columns(0).Width = 90
            dgvList.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            For Each col As DataGridViewColumn In dgvList.Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            pnlCond.Controls.AddRange({lblCond1, txtFrom, New Label With {.Text = "～", .Location = New Point(177, 9), .AutoSize = True}, txtTo, btnSearch})
            pnlButtons.Controls.AddRange({btnOK, btnCancel})
            Controls.AddRange({pnlCond, pnlButtons, dgvList})
            dgvList.BringToFront()
            CancelButton = btnCancel
        End Sub

        ''' <summary>Digits and dots only ("2.0.5.0"): the program strips the dots and compares with 2000.</summary>
        Public Shadows ReadOnly Property ProductVersion As String
            Get
                Dim att = GetType(mfrmMASTER_GET).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)()
                Dim strVer As String = If(att Is Nothing, GetType(mfrmMASTER_GET).Assembly.GetName().Version.ToString(), att.InformationalVersion)
                Return strVer.Split("+"c)(0)
            End Get
        End Property

        ''' <summary>Lists the master the fields ask for and shows the dialog.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""
            Text = fncTitle() & "検索"
            pnlCond.Visible = mblnInCond1_Flag
            lblCond1.Text = mstrInCond1_Name
            txtFrom.Text = mlngInCond1_From.ToString()
            txtTo.Text = mlngInCond1_To.ToString()
            subList()
            ActiveControl = dgvList
            Return MyBase.ShowDialog()
        End Function

        Private Function fncTitle() As String
            Select Case mintInMaster
                Case 3 : Return "店舗"
                Case 5 : Return "部門"
                Case 8 : Return "仕入先"
                Case 9 : Return "メーカー"
                Case 14 : Return "担当者"
                Case 13
                    Select Case mintInMasterSub
                        Case 3 : Return "季節"
                        Case 6 : Return "サイズ"
                        Case 8 : Return "カラー"
                        Case Else : Return "その他名称"
                    End Select
                Case Else : Return "マスター"
            End Select
        End Function

        ''' <summary>Fills the list from the master table, range and sort order applied.</summary>
        Private Sub subList()
            Dim strTable As String
            Dim intSort As Integer
            Select Case mintInMaster
                Case 3 : strTable = "TENPO" : intSort = intDispSort_03
                Case 5 : strTable = "BUMON" : intSort = intDispSort_05
                Case 8 : strTable = "SIIRE" : intSort = intDispSort_08
                Case 9 : strTable = "MAKER" : intSort = intDispSort_09
                Case 14 : strTable = "TANTO" : intSort = intDispSort_14
                Case 13
                    strTable = "SNAME"
                    intSort = If(mintInMasterSub = 3, intDispSort_1303, If(mintInMasterSub = 6, intDispSort_1306, If(mintInMasterSub = 8, intDispSort_1308, 0)))
                Case Else
                    Throw New ArgumentOutOfRangeException("mintInMaster")
            End Select
            Dim strCD As String = If(strTable = "SNAME", "SUB", "CD")
            Dim strSQL As String = "SELECT " & strCD & " AS CD, NM FROM " & strTable & " WHERE KAISYA = :KAISYA"
            If strTable = "SNAME" Then strSQL &= " AND MAIN = :MAIN"
            ' a range of 0 to 0 is no range
            Dim lngFrom As Long = CLng(Val(txtFrom.Text))
            Dim lngTo As Long = CLng(Val(txtTo.Text))
            If lngTo > 0 Then strSQL &= " AND " & strCD & " BETWEEN :CD_FROM AND :CD_TO"
            strSQL &= If(intSort = 1, " ORDER BY NM, " & strCD, " ORDER BY " & strCD)

            dgvList.Rows.Clear()
            Try
                Using cmd As New OracleCommand(strSQL, mcnnMate)
                    cmd.Parameters.Add("KAISYA", mintInKaisya)
                    If strTable = "SNAME" Then cmd.Parameters.Add("MAIN", mintInMasterSub)
                    If lngTo > 0 Then
                        cmd.Parameters.Add("CD_FROM", lngFrom)
                        cmd.Parameters.Add("CD_TO", lngTo)
                    End If
                    Using dr As OracleDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            dgvList.Rows.Add(CLng(dr("CD")), If(IsDBNull(dr("NM")), "", CStr(dr("NM"))))
                        End While
                    End Using
                End Using
            Catch ex As Exception
                If mobjCmn IsNot Nothing Then mobjCmn.psbログ出力ERR("frmMASTER_GET", strSQL, ex)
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
            mlngOutCD = CLng(row.Cells(0).Value)
            mstrOutNM = CStr(row.Cells(1).Value)
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            subChoose()
        End Sub

        Private Sub dgvList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            If e.RowIndex >= 0 Then subChoose()
        End Sub

        ''' <summary>Enter in the list chooses, in the range boxes searches; Esc cancels.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                If ActiveControl Is dgvList Then
                    subChoose()
                    Return True
                ElseIf ActiveControl Is txtFrom OrElse ActiveControl Is txtTo Then
                    btnSearch.PerformClick()
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

End Namespace
