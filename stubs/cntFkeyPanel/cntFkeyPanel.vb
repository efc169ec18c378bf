' Stand-in for the in-house cntFkeyPanel.dll: function-key panel (F1-F12, Shift row 13-24, message line, progress bar).

Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits System.Windows.Forms.UserControl

        'キー押下（1～24、有効なキーのみ）
        Public Event cntFkey_Down(ByVal e As Integer)
        'マウスがキーに入った(True)／出た(False)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        '添字 0～24（13～24 は Shift 押下中の段）
        Public mcntFPstrL_NAME As String()
        Public mcntFPstrB_NAME As String()
        Public mcntFPcolBColor As Color()
        Public mcntFPcolFColor As Color()
        Public mcntFPintF_FUNC As Boolean()
        '(0) = 最大値（0 で非表示）、(1) = 現在値
        Public mcntFPintPbar As Integer() = New Integer(1) {}
        Public mcntFPstrMsg As String = ""

        Private Const KEY_CNT As Integer = 12
        Private mlblKey(KEY_CNT) As Label
        Private mbtnKey(KEY_CNT) As Button
        Private mlblMsg As Label
        Private mpbrBar As ProgressBar
        Private mintRow As Integer = 0          '表示中の段 0 = F1～F12、12 = Shift 段

        Public Sub New()
            Dim intI As Integer
            SuspendLayout()
            mlblMsg = New Label With {.Name = "lblMsg", .BackColor = Color.White, .ForeColor = Color.Black,
                                      .BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleLeft,
                                      .Font = New Font("ＭＳ ゴシック", 11.25!), .AutoSize = False}
            mpbrBar = New ProgressBar With {.Name = "pbrBar", .Visible = False, .Minimum = 0, .Maximum = 100}
            Controls.Add(mpbrBar)
            Controls.Add(mlblMsg)
            For intI = 1 To KEY_CNT
                mlblKey(intI) = New Label With {.Name = "lblF" & intI, .TextAlign = ContentAlignment.MiddleCenter,
                                                .Font = New Font("ＭＳ ゴシック", 9.0!), .AutoSize = False}
                mbtnKey(intI) = New Button With {.Name = "btnF" & intI, .Tag = intI, .TabStop = False,
                                                 .Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Bold),
                                                 .UseVisualStyleBackColor = False}
                AddHandler mbtnKey(intI).Click, AddressOf btnKey_Click
                AddHandler mbtnKey(intI).MouseEnter, AddressOf btnKey_MouseEnter
                AddHandler mbtnKey(intI).MouseLeave, AddressOf btnKey_MouseLeave
                Controls.Add(mlblKey(intI))
                Controls.Add(mbtnKey(intI))
            Next
            Size = New Size(1012, 100)
            ResumeLayout(False)
            mcntFP_Init()
        End Sub

        'キー配列の作成・初期化
        Public Sub mcntFP_Init()
            Dim intI As Integer
            mcntFPstrL_NAME = New String(24) {}
            mcntFPstrB_NAME = New String(24) {}
            mcntFPcolBColor = New Color(24) {}
            mcntFPcolFColor = New Color(24) {}
            mcntFPintF_FUNC = New Boolean(24) {}
            For intI = 0 To 24
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = SystemColors.Control
                mcntFPcolFColor(intI) = SystemColors.ControlText
            Next
            mintRow = 0
            subDispKeys()
        End Sub

        '再表示 1 = キー、2 = Shift 段のキー、5 = メッセージ、6 = プログレスバー
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    mintRow = 0
                    subDispKeys()
                Case 2
                    mintRow = KEY_CNT
                    subDispKeys()
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    If mcntFPintPbar(0) > 0 Then
                        mpbrBar.Maximum = mcntFPintPbar(0)
                        mpbrBar.Value = Math.Max(0, Math.Min(mcntFPintPbar(1), mcntFPintPbar(0)))
                        mpbrBar.Visible = True
                    Else
                        mpbrBar.Value = 0
                        mpbrBar.Visible = False
                    End If
                    mpbrBar.Refresh()
                Case Else
                    subDispKeys()
            End Select
        End Sub

        'キー n（1～24）が有効なら cntFkey_Down。Shift 押下中の 1～12 は 13～24 として扱う
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If 1 <= intKey AndAlso intKey <= KEY_CNT AndAlso
               (mintRow = KEY_CNT OrElse (Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then
                intKey += KEY_CNT
            End If
            subKeyDown(intKey)
        End Sub

        'キー n のボタンへフォーカス
        Public Sub cntsubFP_Focus(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > 24 Then Exit Sub
            mbtnKey((intKey - 1) Mod KEY_CNT + 1).Focus()
        End Sub

        Private Sub subKeyDown(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > 24 Then Exit Sub
            If mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
        End Sub

        Private Sub subDispKeys()
            Dim intI As Integer
            Dim intKey As Integer
            For intI = 1 To KEY_CNT
                intKey = intI + mintRow
                mlblKey(intI).Text = mcntFPstrL_NAME(intKey)
                With mbtnKey(intI)
                    .Text = mcntFPstrB_NAME(intKey)
                    .BackColor = If(mcntFPcolBColor(intKey).IsEmpty, SystemColors.Control, mcntFPcolBColor(intKey))
                    .ForeColor = If(mcntFPcolFColor(intKey).IsEmpty, SystemColors.ControlText, mcntFPcolFColor(intKey))
                    .Enabled = mcntFPintF_FUNC(intKey)
                End With
            Next
        End Sub

        Private Sub btnKey_Click(sender As Object, e As EventArgs)
            subKeyDown(CInt(CType(sender, Control).Tag) + mintRow)
        End Sub

        Private Sub btnKey_MouseEnter(sender As Object, e As EventArgs)
            RaiseEvent cntFkey_Mouse(True, CInt(CType(sender, Control).Tag) + mintRow)
        End Sub

        Private Sub btnKey_MouseLeave(sender As Object, e As EventArgs)
            RaiseEvent cntFkey_Mouse(False, CInt(CType(sender, Control).Tag) + mintRow)
        End Sub

        '配置：上段メッセージ（右端にプログレスバー）、4 個ずつ 3 組のキー
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If mlblMsg Is Nothing Then Exit Sub
            Const MARGIN As Integer = 4
            Const GAP As Integer = 16
            Dim intW As Integer = Math.Max(10, (ClientSize.Width - MARGIN * 2 - GAP * 2) \ KEY_CNT)
            Dim intBtnTop As Integer = 47
            Dim intI As Integer
            Dim intX As Integer
            mlblMsg.SetBounds(MARGIN, 2, ClientSize.Width - MARGIN * 2, 27)
            mpbrBar.SetBounds(ClientSize.Width - MARGIN - 240, 5, 236, 21)
            mpbrBar.BringToFront()
            For intI = 1 To KEY_CNT
                intX = MARGIN + (intI - 1) * intW + ((intI - 1) \ 4) * GAP
                mlblKey(intI).SetBounds(intX, 30, intW - 2, 16)
                mbtnKey(intI).SetBounds(intX, intBtnTop, intW - 2, Math.Max(20, ClientSize.Height - intBtnTop - 4))
            Next
        End Sub

    End Class

End Namespace
