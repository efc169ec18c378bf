''' <summary>
''' 品番の商品候補一覧: the products of one article (rows of MakeSQLJanList). The chosen product code
''' is left in glngSelectedJan (0 when none was chosen).
''' </summary>
Public Class frmJanList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by subSelect, together with DialogResult.Yes; otherwise it keeps the 0 it starts
    ''' with, so the caller should check the dialog result before using it.
    ''' </summary>
    Public glngSelectedJan As Long = 0

    Friend WithEvents dgvJan As New DataGridView
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New(ByVal strHinban As String, ByVal dtbJan As DataTable)
        Me.Text = "品番 " & strHinban & " の商品"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(680, 320)
        ' KeyPreview lets the form's KeyDown see Enter before the grid does, so Enter chooses the
        ' current row.
        Me.KeyPreview = True
        With dgvJan
            .SetBounds(8, 8, 664, 266)
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            ' The grid's columns come from dtbJan, and subSelect reads the one named JAN, so the
            ' table needs a JAN column whose values CLng can convert.
            .DataSource = dtbJan
        End With
        btnOK.Text = "OK"
        btnOK.SetBounds(504, 282, 80, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(592, 282, 80, 28)
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {dgvJan, btnOK, btnCancel})
    End Sub

    Private Sub subSelect()
        ' An empty table has no current row, so nothing is chosen and the form stays open.
        If dgvJan.CurrentRow Is Nothing Then Return
        glngSelectedJan = CLng(dgvJan.CurrentRow.Cells("JAN").Value)
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        subSelect()
    End Sub

    Private Sub dgvJan_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJan.CellDoubleClick
        ' RowIndex is -1 for a header double-click, which chooses nothing.
        If 0 <= e.RowIndex Then subSelect()
    End Sub

    Private Sub frmJanList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            subSelect()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' btnCancel has no DialogResult of its own, so this handler sets No; Esc reaches it as
        ' well through CancelButton.
        Me.DialogResult = DialogResult.No
    End Sub
End Class
