' Stand-in for the in-house cntHaedPanel.dll: header panel (title, program id, version, store, terminal, staff).

Namespace cntHaedPanel

    Public Class cntHeadPanel
        Inherits System.Windows.Forms.UserControl

        '0 タイトル、1 PGID、2 バージョン、3/5/7 見出し、4 店舗、6 端末、8 担当者コード、9 担当者名
        Public mcntHP_NAME As String()

        Private mlblName(9) As Label

        Public Sub New()
            Dim intI As Integer
            Dim fntItem As New Font("ＭＳ ゴシック", 11.25!)
            SuspendLayout()
            BackColor = Color.FromArgb(&HDC, &HE6, &HF0)
            For intI = 0 To 9
                mlblName(intI) = New Label With {.Name = "lblHP_NAME" & intI, .AutoSize = False, .Font = fntItem,
                                                 .TextAlign = ContentAlignment.MiddleLeft}
                Controls.Add(mlblName(intI))
            Next
            'タイトル
            mlblName(0).Font = New Font("ＭＳ ゴシック", 18.0!, FontStyle.Bold)
            mlblName(0).SetBounds(12, 12, 640, 36)
            'PGID・バージョン（右上）
            mlblName(1).SetBounds(800, 12, 100, 20)
            mlblName(2).SetBounds(900, 12, 104, 20)
            mlblName(1).Font = New Font("ＭＳ ゴシック", 9.0!)
            mlblName(2).Font = mlblName(1).Font
            '店舗・端末・担当者（下段：見出しと値）。x 264 より左はフォームのプリンター名と処理区分が重なる
            mlblName(3).SetBounds(268, 58, 84, 28)
            mlblName(4).SetBounds(352, 58, 64, 28)
            mlblName(5).SetBounds(440, 58, 84, 28)
            mlblName(6).SetBounds(524, 58, 48, 28)
            mlblName(7).SetBounds(596, 58, 68, 28)
            mlblName(8).SetBounds(664, 58, 64, 28)
            mlblName(9).SetBounds(732, 58, 240, 28)
            For Each intI In {4, 6, 8, 9}
                mlblName(intI).BackColor = Color.White
                mlblName(intI).BorderStyle = BorderStyle.FixedSingle
            Next
            Size = New Size(1012, 96)
            ResumeLayout(False)
            mcntHP_Init()
        End Sub

        '項目配列の作成・クリア
        Public Sub mcntHP_Init()
            mcntHP_NAME = New String(9) {}
            For intI As Integer = 0 To 9
                mcntHP_NAME(intI) = ""
            Next
            mcntHP_Disp()
        End Sub

        '項目の再表示
        Public Sub mcntHP_Disp()
            For intI As Integer = 0 To 9
                mlblName(intI).Text = If(intI <= UBound(mcntHP_NAME), mcntHP_NAME(intI), "")
            Next
        End Sub

    End Class

End Namespace
