''' <summary>
''' 画面定義の設定画面 (F17): edits the header field settings gudt項目(2 to 12) in place: name, level
''' (0 hides the field), initial value flag, tab index, tab stop, focus, default and guide. Closes with
''' DialogResult.Yes when they are to be saved; any other answer leaves gudt項目 as it was.
''' </summary>
Public Class frmH0322MH_設定
    Inherits System.Windows.Forms.Form

    Private ReadOnly mstr項目() As String = {"区分", "委託仕入", "伝票印刷", "店舗", "仕入先", "備考", "担当者", "処理日付", "伝票日付", "伝票番号", "発注伝番"}

    Friend WithEvents dgv項目 As New DataGridView
    Friend WithEvents btnYes As New Button
    Friend WithEvents btnNo As New Button

    Public Sub New()
        Me.Text = "画面定義の設定"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(860, 360)
        With dgv項目
            .SetBounds(8, 8, 844, 306)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            For Each str As String In {"項目", "名称", "レベル", "初期値", "配置", "タブ", "フォーカス", "既定値", "ガイド"}
                .Columns.Add(str, str)
            Next
            ' The short columns are narrow, so the guide text, the longest, can be read in the rest.
            Dim intWidth() As Integer = {76, 84, 52, 52, 52, 52, 70, 64}
            For i As Integer = 0 To intWidth.Length - 1
                .Columns(i).Width = intWidth(i)
            Next
            .Columns(0).ReadOnly = True
            .Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            For i As Integer = 2 To C_MAX_項目
                With gudt項目(i)
                    dgv項目.Rows.Add(mstr項目(i - 2), .strName, .intLevel, .intInit, .intIndex, .intTabStop, .intFocus, .strNewSet, .strMemo1)
                End With
            Next
        End With
        btnYes.Text = "保存"
        btnYes.SetBounds(684, 322, 80, 28)
        btnNo.Text = "キャンセル"
        btnNo.SetBounds(772, 322, 80, 28)
        btnNo.DialogResult = DialogResult.No
        Me.CancelButton = btnNo
        Me.Controls.AddRange(New Control() {dgv項目, btnYes, btnNo})
    End Sub

    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        dgv項目.EndEdit()
        For i As Integer = 2 To C_MAX_項目
            Dim cells As DataGridViewCellCollection = dgv項目.Rows(i - 2).Cells
            gudt項目(i).strName = CStr(cells(1).Value)
            gudt項目(i).intLevel = fncCheck_CInt(cells(2).Value)
            gudt項目(i).intInit = fncCheck_CInt(cells(3).Value)
            gudt項目(i).intIndex = fncCheck_CInt(cells(4).Value)
            gudt項目(i).intTabStop = fncCheck_CInt(cells(5).Value)
            gudt項目(i).intFocus = fncCheck_CInt(cells(6).Value)
            gudt項目(i).strNewSet = If(CStr(cells(7).Value), "")
            gudt項目(i).strMemo1 = If(CStr(cells(8).Value), "")
        Next
        Me.DialogResult = DialogResult.Yes
    End Sub
End Class
