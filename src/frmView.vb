''' <summary>
''' 印刷プレビュー: shows the slip report in Viewer1. 印刷 closes with DialogResult.Yes (the slips
''' count as printed), 閉じる with No. Used through its default instance.
''' </summary>
Public Class frmView
    Inherits System.Windows.Forms.Form

    Friend WithEvents Viewer1 As New GrapeCity.ActiveReports.Viewer.Win.Viewer
    Friend WithEvents btnPrint As New Button
    Friend WithEvents btnClose As New Button

    Public Sub New()
        Me.Text = "仕入伝票 印刷プレビュー"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(1200, 800)
        Dim pnl As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        btnPrint.Text = "印刷"
        btnPrint.SetBounds(8, 6, 100, 28)
        btnPrint.DialogResult = DialogResult.Yes
        btnClose.Text = "閉じる"
        btnClose.SetBounds(116, 6, 100, 28)
        btnClose.DialogResult = DialogResult.No
        pnl.Controls.AddRange(New Control() {btnPrint, btnClose})
        Viewer1.Dock = DockStyle.Fill
        Me.CancelButton = btnClose
        Me.Controls.Add(Viewer1)
        Me.Controls.Add(pnl)
    End Sub
End Class
