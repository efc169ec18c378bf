' Stand-in for the in-house cls共通.dll: common helpers (JAN check digit, the staff password dialog).
Namespace cls共通

    ''' <summary>4捨5入 helper: the program only creates it.</summary>
    Public Class mcls4Out5in
        Public Sub New()
        End Sub
    End Class

    ''' <summary>TAX計算 helper: the program only creates it.</summary>
    Public Class mclsTAX
        Public Sub New()
        End Sub
    End Class

    ''' <summary>歩積み計算 helper: the program only creates it.</summary>
    Public Class mcls歩積み
        Public Sub New()
        End Sub
    End Class

    ''' <summary>追加ＪＡＮコード発番: check digit of a 12-digit base code.</summary>
    Public Class mClsＪＡＮ管理
        Public mlngInJAN As Long        ' 12 digits, no check digit
        Public mlngOutJAN As Long       ' 13 digits with the EAN-13 check digit

        Public Sub New()
        End Sub

        ''' <summary>True and mlngOutJAN set when mlngInJAN has 12 digits.</summary>
        Public Function fncＪＡＮ_Chk_Add() As Boolean
            mlngOutJAN = 0
            If mlngInJAN < 100000000000 OrElse mlngInJAN > 999999999999 Then Return False
            Dim strJAN As String = mlngInJAN.ToString()
            Dim intSum As Integer = 0
            ' EAN-13: from the left, odd positions weigh 1 and even ones 3
            For i As Integer = 0 To 11
                intSum += CInt(Val(strJAN(i))) * If(i Mod 2 = 0, 1, 3)
            Next
            mlngOutJAN = mlngInJAN * 10 + (10 - intSum Mod 10) Mod 10
            Return True
        End Function
    End Class

    ''' <summary>担当者パスワード入力: mintPassWord holds the number typed (0 on cancel).</summary>
    Public Class mFrmPassWord
        Inherits Form

        Public mintPassWord As Integer

        Private WithEvents txtPass As New TextBox With {.Name = "txtPass", .PasswordChar = "*"c, .MaxLength = 9,
                                                        .Location = New Point(110, 20), .Width = 120}
        Private WithEvents btnOK As New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(70, 60)}
        Private WithEvents btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ", .Location = New Point(160, 60),
                                                         .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "担当者パスワード"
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
        End Sub

        ''' <summary>The dialog is reused: each show starts empty.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            mintPassWord = 0
            txtPass.Text = ""
            ActiveControl = txtPass
            Return MyBase.ShowDialog()
        End Function

        Private Sub txtPass_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPass.KeyPress
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            Dim intPass As Integer
            If Integer.TryParse(txtPass.Text, intPass) Then mintPassWord = intPass
            DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
            mintPassWord = 0
        End Sub
    End Class

End Namespace
