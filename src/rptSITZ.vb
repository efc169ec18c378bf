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
    ' A slip is its division, store, supplier, slip date and number (numbers repeat across suppliers), so
    ' the empty outer groups close the slip when any part of that key changes, not only the number.
    Private ReadOnly GroupHeader1 As New GroupHeader With {.Height = 0, .DataField = "KUBN"}
    Private ReadOnly GroupHeader2 As New GroupHeader With {.Height = 0, .DataField = "TENPO"}
    Private ReadOnly GroupHeader3 As New GroupHeader With {.Height = 0, .DataField = "SIIRE_NM"}
    Private ReadOnly GroupHeader4 As New GroupHeader With {.Height = 0, .DataField = "DDATE"}
    Private ReadOnly GroupHeader5 As New GroupHeader With {.Height = 0.75F, .DataField = "DENP", .NewPage = NewPage.Before, .RepeatStyle = RepeatStyle.OnPage}
    Private ReadOnly Detail1 As New Detail With {.Height = 0.22F}
    Private ReadOnly GroupFooter5 As New GroupFooter With {.Height = 0.35F}
    Private ReadOnly PageFooter1 As New PageFooter With {.Height = 0.3F}

    ' 明細の列: 見出し, 項目, 幅, 書式 (書式ありは右寄せ)
    Private ReadOnly mstr列(,) As String = {
        {"行", "GYO", "0.35", "0"}, {"商品コード", "JAN", "1.15", ""}, {"商品名", "JAN_NM", "2.05", ""},
        {"品番", "HINBAN", "1.05", ""}, {"部門", "BUMON_NM", "0.9", ""}, {"カラー", "COLOR_NM", "0.7", ""},
        {"サイズ", "SIZE_NM", "0.6", ""}, {"数量", "KOSU", "0.6", "#,##0.##"}, {"原単価", "DKINN", "0.8", "#,##0.##"},
        {"原価金額", "DKEIN", "0.9", "#,##0"}, {"売単価", "UKINN", "0.75", "#,##0"}, {"売価金額", "UKEIN", "0.9", "#,##0"}}
    ' 列の間隔 (列の左右に半分ずつ)
    Private Const mcsng間隔 As Single = 0.1F
    ' 列の左端
    Private ReadOnly msng列Left(mstr列.GetLength(0) - 1) As Single

    Public Sub New()
        Dim sngLeft As Single = 0

        Me.Sections.AddRange(New Section() {PageHeader1, GroupHeader1, GroupHeader2, GroupHeader3, GroupHeader4, GroupHeader5, Detail1,
                                            GroupFooter5, New GroupFooter With {.Height = 0}, New GroupFooter With {.Height = 0},
                                            New GroupFooter With {.Height = 0}, New GroupFooter With {.Height = 0}, PageFooter1})
        PageHeader1.Controls.Add(New Label With {.Text = "仕　入　伝　票", .Left = 4.2F, .Width = 2.5F, .Height = 0.35F,
                                                .Font = New Font("MS Gothic", 16.0F), .Alignment = TextAlignment.Center})

        subAdd(GroupHeader5, "店舗", "TENPO", 0, 0, 0.5F, "00000")
        subAdd(GroupHeader5, "", "TENPO_NM", 1.3F, 0, 1.8F)
        subAdd(GroupHeader5, "仕入先", "SIIRE_NM", 3.3F, 0, 2.6F)
        subAdd(GroupHeader5, "伝票番号", "DENP", 6.9F, 0, 1.0F, "0")
        subAdd(GroupHeader5, "伝票日付", "DDATE", 8.9F, 0, 1.0F, "0000/00/00")
        subAdd(GroupHeader5, "担当者", "TANTO_NM", 0, 0.22F, 2.3F)
        subAdd(GroupHeader5, "備考", "MEMO", 3.3F, 0.22F, 5.0F)
        For i As Integer = 0 To mstr列.GetLength(0) - 1
            Dim sngWidth As Single = CSng(Val(mstr列(i, 2)))
            Dim algn As TextAlignment = If(mstr列(i, 3) = "", TextAlignment.Left, TextAlignment.Right)
            msng列Left(i) = sngLeft
            GroupHeader5.Controls.Add(New Label With {.Text = mstr列(i, 0), .Left = sngLeft + mcsng間隔 / 2, .Top = 0.5F, .Width = sngWidth - mcsng間隔, .Alignment = algn})
            Detail1.Controls.Add(New TextBox With {.DataField = mstr列(i, 1), .OutputFormat = mstr列(i, 3), .Left = sngLeft + mcsng間隔 / 2, .Width = sngWidth - mcsng間隔, .Alignment = algn})
            sngLeft += sngWidth
        Next

        ' 合計: 数量・原価金額・売価金額の列の下に
        GroupFooter5.Controls.Add(New Label With {.Text = "合計", .Left = msng列Left(7) - 0.8F, .Top = 0.08F, .Width = 0.7F, .Alignment = TextAlignment.Right})
        subAddTotal(7, "TKOSU")
        subAddTotal(9, "TDKEIN")
        subAddTotal(11, "TUKEIN")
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

    ''' <summary>合計項目: 明細の列 i と同じ位置・幅・書式</summary>
    Private Sub subAddTotal(i As Integer, strField As String)
        GroupFooter5.Controls.Add(New TextBox With {.DataField = strField, .OutputFormat = mstr列(i, 3), .Top = 0.08F, .Alignment = TextAlignment.Right,
                                                    .Left = msng列Left(i) + mcsng間隔 / 2, .Width = CSng(Val(mstr列(i, 2))) - mcsng間隔})
    End Sub
End Class
