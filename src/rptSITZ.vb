Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel

''' <summary>
''' 仕入伝票 (landscape): over the print columns of fncMakePrintSQL / fncMakeNowSQL, one slip after
''' another: a header (store, supplier, slip number, date, staff, memo), a line per item (line, code,
''' name, article, department, colour, size, quantity, cost and price amounts) and the slip's totals.
''' Returns arrive already negated.
''' </summary>
Public Class rptSITZ
    Inherits SectionReport

    Private ReadOnly PageHeader1 As New PageHeader With {.Height = 0.45F}
    Private ReadOnly GroupHeader1 As New GroupHeader With {.Height = 0.75F, .DataField = "DENP", .NewPage = NewPage.Before, .RepeatStyle = RepeatStyle.OnPage}
    Private ReadOnly Detail1 As New Detail With {.Height = 0.22F}
    Private ReadOnly GroupFooter1 As New GroupFooter With {.Height = 0.35F}
    Private ReadOnly PageFooter1 As New PageFooter With {.Height = 0.3F}

    ' 明細の列: 見出し, 項目, 幅, 書式 (書式ありは右寄せ)
    Private ReadOnly mstr列(,) As String = {
        {"行", "GYO", "0.35", "0"}, {"商品コード", "JAN", "1.1", ""}, {"商品名", "JAN_NM", "2.0", ""},
        {"品番", "HINBAN", "1.0", ""}, {"部門", "BUMON_NM", "0.9", ""}, {"カラー", "COLOR_NM", "0.7", ""},
        {"サイズ", "SIZE_NM", "0.7", ""}, {"数量", "KOSU", "0.6", "#,##0.##"}, {"原単価", "DKINN", "0.8", "#,##0.##"},
        {"原価金額", "DKEIN", "0.9", "#,##0"}, {"売単価", "UKINN", "0.8", "#,##0"}, {"売価金額", "UKEIN", "0.9", "#,##0"}}

    Public Sub New()
        Dim sngLeft As Single = 0

        Me.Sections.AddRange(New Section() {PageHeader1, GroupHeader1, Detail1, GroupFooter1, PageFooter1})
        PageHeader1.Controls.Add(New Label With {.Text = "仕　入　伝　票", .Left = 4.2F, .Width = 2.5F, .Height = 0.35F,
                                                .Font = New Font("MS Gothic", 16.0F), .Alignment = TextAlignment.Center})

        subAdd(GroupHeader1, "店舗", "TENPO", 0, 0, 0.5F, "00000")
        subAdd(GroupHeader1, "", "TENPO_NM", 1.3F, 0, 1.8F)
        subAdd(GroupHeader1, "仕入先", "SIIRE_NM", 3.3F, 0, 2.6F)
        subAdd(GroupHeader1, "伝票番号", "DENP", 6.9F, 0, 1.0F, "0")
        subAdd(GroupHeader1, "伝票日付", "DDATE", 8.9F, 0, 1.0F, "0000/00/00")
        subAdd(GroupHeader1, "担当者", "TANTO_NM", 0, 0.22F, 2.3F)
        subAdd(GroupHeader1, "備考", "MEMO", 3.3F, 0.22F, 5.0F)
        For i As Integer = 0 To mstr列.GetLength(0) - 1
            Dim sngWidth As Single = CSng(Val(mstr列(i, 2)))
            Dim algn As TextAlignment = If(mstr列(i, 3) = "", TextAlignment.Left, TextAlignment.Right)
            GroupHeader1.Controls.Add(New Label With {.Text = mstr列(i, 0), .Left = sngLeft, .Top = 0.5F, .Width = sngWidth, .Alignment = algn})
            Detail1.Controls.Add(New TextBox With {.DataField = mstr列(i, 1), .OutputFormat = mstr列(i, 3), .Left = sngLeft, .Width = sngWidth, .Alignment = algn})
            sngLeft += sngWidth
        Next

        GroupFooter1.Controls.Add(New Label With {.Text = "合計", .Left = 5.5F, .Top = 0.08F, .Width = 0.8F})
        GroupFooter1.Controls.Add(New TextBox With {.DataField = "TKOSU", .OutputFormat = "#,##0.##", .Left = 7.55F, .Top = 0.08F, .Width = 0.6F, .Alignment = TextAlignment.Right})
        GroupFooter1.Controls.Add(New TextBox With {.DataField = "TDKEIN", .OutputFormat = "#,##0", .Left = 8.95F, .Top = 0.08F, .Width = 0.9F, .Alignment = TextAlignment.Right})
        GroupFooter1.Controls.Add(New TextBox With {.DataField = "TUKEIN", .OutputFormat = "#,##0", .Left = 10.65F, .Top = 0.08F, .Width = 0.9F, .Alignment = TextAlignment.Right})
        PageFooter1.Controls.Add(New TextBox With {.SummaryType = SummaryType.PageCount, .OutputFormat = "0頁", .Left = 5.0F, .Width = 1.0F, .Alignment = TextAlignment.Center})
    End Sub

    ''' <summary>ヘッダ項目: 見出しラベルと値</summary>
    Private Sub subAdd(sec As Section, strCaption As String, strField As String, sngLeft As Single, sngTop As Single, sngWidth As Single, Optional strFormat As String = "")
        If strCaption <> "" Then
            sec.Controls.Add(New Label With {.Text = strCaption, .Left = sngLeft, .Top = sngTop, .Width = 0.8F})
            sngLeft += 0.8F
        End If
        sec.Controls.Add(New TextBox With {.DataField = strField, .OutputFormat = strFormat, .Left = sngLeft, .Top = sngTop, .Width = sngWidth})
    End Sub
End Class
