''' <summary>
''' タグコメント選択画面: the two comment codes of a line (other-name 98), chosen from the list
''' handed in. Yes keeps them.
''' </summary>
Public Class frmCM
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtCM1 As New TextBox
    Friend WithEvents txtCM2 As New TextBox
    Friend WithEvents cboCM1 As New ComboBox
    Friend WithEvents cboCM2 As New ComboBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    ''' <summary>
    ''' Each row gives one list entry as "CD NM". The combo index is the row index plus one, because
    ''' index 0 is the blank entry.
    ''' </summary>
    Private mdtbCM As DataTable

    Public Sub New(ByVal dtbCM As DataTable)
        ' This must be set before the subLine calls below, which fill both combos from it.
        mdtbCM = dtbCM
        Me.Text = "タグコメント"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(360, 120)
        subLine("CM1", txtCM1, cboCM1, 12)
        subLine("CM2", txtCM2, cboCM2, 44)
        btnOK.Text = "OK"
        btnOK.SetBounds(180, 82, 80, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(268, 82, 80, 28)
        ' These results end the dialog when a button is clicked, so the caller can test for Yes.
        btnOK.DialogResult = DialogResult.Yes
        btnCancel.DialogResult = DialogResult.No
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {btnOK, btnCancel})
    End Sub

    Private Sub subLine(ByVal strLabel As String, ByVal txt As TextBox, ByVal cbo As ComboBox, ByVal intTop As Integer)
        Dim lbl As New Label With {.Text = strLabel, .AutoSize = True}
        lbl.Location = New Point(12, intTop + 4)
        txt.SetBounds(60, intTop, 60, 24)
        cbo.SetBounds(128, intTop, 220, 24)
        cbo.DropDownStyle = ComboBoxStyle.DropDownList
        ' The blank first entry is what shifts every table row to combo index row + 1.
        cbo.Items.Add("")
        If mdtbCM IsNot Nothing Then
            For Each dr As DataRow In mdtbCM.Rows
                cbo.Items.Add(dr("CD").ToString & " " & dr("NM").ToString)
            Next
        End If
        Me.Controls.AddRange(New Control() {lbl, txt, cbo})
    End Sub

    ''' <summary>The combo follows the code typed in its box.</summary>
    Private Sub txtCM_TextChanged(sender As Object, e As EventArgs) Handles txtCM1.TextChanged, txtCM2.TextChanged
        Dim cbo As ComboBox = If(sender Is txtCM1, cboCM1, cboCM2)
        Dim intCD As Integer = fncCheck_CInt(DirectCast(sender, TextBox).Text)
        ' The blank is selected first, so a code with no matching row leaves the combo blank. For
        ' example, typing 5 when row 2 has CD 5 selects index 3.
        cbo.SelectedIndex = 0
        If mdtbCM Is Nothing Then Return
        For i As Integer = 0 To mdtbCM.Rows.Count - 1
            ' The loop does not stop at a match, so with duplicate codes the last matching row is
            ' selected.
            If fncCheck_CInt(mdtbCM.Rows(i)("CD")) = intCD Then cbo.SelectedIndex = i + 1
        Next
    End Sub

    ''' <summary>A comment picked in the list puts its code in the box ("0" for none).</summary>
    Private Sub cboCM_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboCM1.SelectionChangeCommitted, cboCM2.SelectionChangeCommitted
        Dim cbo As ComboBox = DirectCast(sender, ComboBox)
        Dim txt As TextBox = If(cbo Is cboCM1, txtCM1, txtCM2)
        ' With no table only the blank entry exists, so the table is never read. Setting the text
        ' raises TextChanged, which selects the combo again by code.
        txt.Text = If(cbo.SelectedIndex <= 0, "0", mdtbCM.Rows(cbo.SelectedIndex - 1)("CD").ToString)
    End Sub
End Class
