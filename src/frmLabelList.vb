''' <summary>
''' ラベルレイアウト一覧: the label layouts of glstLayOut (the Label folder's *.mllay files). The number
''' of the chosen layout (the Val of its name) is left in gintOutLabel, 0 when none was chosen.
''' Used through its default instance, so each showing starts afresh.
''' </summary>
Public Class frmLabelList
    Inherits System.Windows.Forms.Form

    Public gintOutLabel As Integer = 0

    Friend WithEvents lstLayOut As New ListBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Me.Text = "ラベル選択"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 300)
        Me.KeyPreview = True
        lstLayOut.SetBounds(8, 8, 344, 246)
        btnOK.Text = "OK"
        btnOK.SetBounds(184, 262, 80, 28)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(272, 262, 80, 28)
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {lstLayOut, btnOK, btnCancel})
    End Sub

    Private Sub frmLabelList_Load(sender As Object, e As EventArgs) Handles Me.Load
        gintOutLabel = 0
        lstLayOut.Items.Clear()
        lstLayOut.Items.AddRange(glstLayOut.ToArray())
        If 0 < lstLayOut.Items.Count Then lstLayOut.SelectedIndex = 0
    End Sub

    Private Sub subSelect()
        If lstLayOut.SelectedItem Is Nothing Then Return
        gintOutLabel = CInt(Val(CStr(lstLayOut.SelectedItem)))
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        subSelect()
    End Sub

    Private Sub lstLayOut_DoubleClick(sender As Object, e As EventArgs) Handles lstLayOut.DoubleClick
        subSelect()
    End Sub

    Private Sub frmLabelList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            subSelect()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.No
    End Sub
End Class
