' Stand-in for the in-house FrmPassWard.dll: the password asked before slip change/delete mode.
' The password is the common setting XmlSuperPassWord (INI\共通設定.xml under the start-up folder).
Imports System.IO
Imports System.Xml.Serialization

Namespace FrmPassWard

    ''' <summary>DialogResult Yes when the number typed is XmlSuperPassWord, No when it is not, Cancel on cancel.</summary>
    Public Class frmPassW
        Inherits Form

        Private WithEvents txtPass As New TextBox With {.Name = "txtPass", .PasswordChar = "*"c, .MaxLength = 9,
                                                        .Location = New Point(110, 20), .Width = 120}
        Private WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(70, 60)}
        Private WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ", .Location = New Point(160, 60),
                                                         .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "パスワード"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            ClientSize = New Size(270, 100)
            Controls.Add(New Label With {.Text = "パスワード:", .Location = New Point(20, 23), .AutoSize = True})
            Controls.AddRange({txtPass, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
            ActiveControl = txtPass
        End Sub

        Private Sub txtPass_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPass.KeyPress
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            Dim intPass As Integer
            If Integer.TryParse(txtPass.Text, intPass) AndAlso intPass = fncSuperPassWord() Then
                DialogResult = DialogResult.Yes
            Else
                DialogResult = DialogResult.No
            End If
        End Sub

        ''' <summary>XmlSuperPassWord of the common settings, read as clsCommDB reads them.</summary>
        Private Shared Function fncSuperPassWord() As Integer
            Dim strFile As String = Path.Combine(Application.StartupPath,
                                                 clsCommDB.mclsCommDB.C_FILE_INI.Replace("\"c, Path.DirectorySeparatorChar))
            Using sr As New StreamReader(strFile, System.Text.Encoding.UTF8)
                Return CType(New XmlSerializer(GetType(clsCommDB.Xml初期設定Data)).Deserialize(sr), clsCommDB.Xml初期設定Data).XmlSuperPassWord
            End Using
        End Function
    End Class

End Namespace
