' Totals the detail rows, shows the totals on the form, and builds the purchase-slip records
' handed to gobjSITZ. Grid row r is held in gudtMeisai(r + 1), and the loops here stop before the
' grid's last row. subTotal_Mrs adds the non-deleted rows into gudtGoukei and then calls
' subTotal_ALL, which builds the grand total from the label and text box values just written.
' fncMake仕入Data calls subTotal_Mrs first so gudtGoukei is current. It then completes each row,
' assigns JANs, links order lines through SetUpdateHacyuInfo, and copies the rows and collected
' sub-records into gobjSITZ. The other functions search the rows for repeated item numbers, clear
' row errors and find rows whose tag settings are incomplete.
Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form

    '変数&配列

#Region "********** サブルーチン・関数 **********"

#Region "********** マルチロウ後処理用 **********"

    ''' <summary>
    ''' Adds up the non-deleted rows and splits them into taxable bases by each row's tax class,
    ''' works out tax from those bases, refreshes the labels only when blnDsp is True, and always
    ''' rewrites gudtGoukei. Pass False to update the totals without changing the screen.
    ''' </summary>
    Private Sub subTotal_Mrs(Optional ByVal blnDsp As Boolean = True)
        Dim decT_DKEI As Decimal
        Dim decT_DKEIS As Decimal
        Dim decT_DKEIN As Decimal
        Dim dec消費税額 As Decimal
        Dim decT_SDKEI As Decimal
        Dim decT_SDKEIS As Decimal
        Dim decT_SDKEIN As Decimal
        Dim decT_KOSU As Decimal
        Dim intDDate As Integer
        Dim decT_UKEI As Decimal
        Dim decT_UKEIS As Decimal
        Dim decT_UKEIN As Decimal
        Dim dec税込額D As Decimal
        Dim dec税込額SD As Decimal
        Dim dec消費税額SD As Decimal

        decT_DKEI = 0
        decT_KOSU = 0

        decT_SDKEI = 0
        decT_SDKEIS = 0
        decT_SDKEIN = 0
        intDDate = fncCheck_CInt(txtDDate.Text)
        decT_UKEI = 0
        decT_UKEIS = 0
        decT_UKEIN = 0

        Dim intRowCnt As Integer
        ' gudtGoukei is cleared first because the Select Case below adds onto its taxable-base
        ' fields instead of assigning them.
        subClearT(gudtGoukei)
        ' Goes up to RowCount - 2 so the grid's last row is left out, and reads
        ' gudtMeisai(intRowCnt + 1) because the array starts at index 1.
        For intRowCnt = 0 To mrsMeisai.RowCount - 2
            With gudtMeisai(intRowCnt + 1)
                If .intchkDelete = 0 Then
                    '合計系
                    decT_KOSU = decT_KOSU + .decKOSU
                    decT_DKEI = decT_DKEI + .decDKEI
                    decT_DKEIS = decT_DKEIS + .decDKEIS
                    decT_DKEIN = decT_DKEIN + .decDKEIN
                    decT_UKEI = decT_UKEI + .decUKEI
                    decT_UKEIS = decT_UKEIS + .decUKEIS
                    decT_UKEIN = decT_UKEIN + .decUKEIN
                    decT_SDKEI = decT_SDKEI + .decSDKEI
                    decT_SDKEIS = decT_SDKEIS + .decSDKEIS
                    decT_SDKEIN = decT_SDKEIN + .decSDKEIN

                    '元帳単位金額算出 2013.02.26
                    Select Case .intTAXKUBN
                        ' Class 0 rows feed the S bases that tax is worked out from. Classes 1 and
                        ' 2 only collect into the U and H fields, and any other class is summed
                        ' into the totals but into no base.
                        Case 0
                            gudtGoukei.decSZEI_TAISYO_D = gudtGoukei.decSZEI_TAISYO_D + .decDKEI
                            gudtGoukei.decSZEI_TAISYO_U = gudtGoukei.decSZEI_TAISYO_U + .decUKEI
                            gudtGoukei.decSZEI_TAISYO_SD = gudtGoukei.decSZEI_TAISYO_SD + .decSDKEI
                        Case 1
                            gudtGoukei.decUZEI_TAISYO_D = gudtGoukei.decUZEI_TAISYO_D + .decDKEI
                            gudtGoukei.decUZEI_TAISYO_U = gudtGoukei.decUZEI_TAISYO_U + .decUKEI
                        Case 2
                            gudtGoukei.decHZEI_TAISYO_D = gudtGoukei.decHZEI_TAISYO_D + .decDKEI
                            gudtGoukei.decHZEI_TAISYO_U = gudtGoukei.decHZEI_TAISYO_U + .decUKEI
                    End Select
                End If
            End With
        Next intRowCnt

        '消費税計算
        dec税込額D = fncGet税込額(gudtGoukei.decSZEI_TAISYO_D, gintTAXCOMP, 0, intDDate)
        ' Tax is the tax-included amount minus the base: if fncGet税込額 returned 11000 for a base of
        ' 10000, the tax would be 1000.
        dec消費税額 = dec税込額D - gudtGoukei.decSZEI_TAISYO_D
        dec税込額SD = fncGet税込額(gudtGoukei.decSZEI_TAISYO_SD, gintTAXCOMP, 0, intDDate)
        dec消費税額SD = dec税込額SD - gudtGoukei.decSZEI_TAISYO_SD

        ' When gintTAXKUBN is anything other than 1, both tax amounts are forced to 0, but the
        ' bases stay filled.
        If gintTAXKUBN <> 1 Then
            dec消費税額 = 0
            dec消費税額SD = 0
        End If

        If blnDsp = True Then
            With Me
                If gbln数量小数桁 Then
                    .lblTkosu.Text = Format(decT_KOSU, "##,###,###,##0.00")
                Else
                    .lblTkosu.Text = Format(decT_KOSU, "##,###,###,##0")
                End If
                .lblTDkei.Text = Format(decT_SDKEIN, "##,###,###,##0")
                .lblTUkei.Text = Format(decT_UKEIN, "##,###,###,##0")

                ' txtTAX is only overwritten when the computed tax differs from the previous run's
                ' value, so a hand-edited tax survives recalculations that leave the tax
                ' unchanged.
                If mdecOldTax <> dec消費税額 Then
                    .txtTAX.Text = Format(dec消費税額SD, "##,###,###,##0")
                End If
            End With
        End If
        ' Saved on every call, whether or not the screen was updated, so the next call compares
        ' against it.
        mdecOldTax = dec消費税額

        '金額構造体作成
        gudtGoukei.lngTANTO = fncCheck_CLng(txtTanto.Text)
        gudtGoukei.decTKOSU = decT_KOSU
        gudtGoukei.decTDKEI = decT_DKEI
        gudtGoukei.decTDKEIS = decT_DKEIS
        gudtGoukei.decTDKEIN = decT_DKEIN

        gudtGoukei.decTUKEI = decT_UKEI
        gudtGoukei.decTUKEIS = decT_UKEIS
        gudtGoukei.decTUKEIN = decT_UKEIN

        gudtGoukei.decTSDKEI = decT_SDKEI
        gudtGoukei.decTSDKEIS = decT_SDKEIS
        gudtGoukei.decTSDKEIN = decT_SDKEIN

        gudtGoukei.decNEBIKI = 0
        gudtGoukei.decSORYO = fncCheck_CLng(txtUnsou.Text)
        ' Formatting with no decimal places rounds the tax to a whole number before it is read
        ' back as a Long, e.g. 1234.6 becomes 1235.
        gudtGoukei.decTAXKIN = fncCheck_CLng(Format(dec消費税額, "##,###,###,##0"))

        ' The K and SK totals are copies of the D and SD totals, taken after the loop has
        ' finished.
        gudtGoukei.decTKKEI = gudtGoukei.decTDKEI
        gudtGoukei.decTKKEIS = gudtGoukei.decTDKEIS
        gudtGoukei.decTKKEIN = gudtGoukei.decTDKEIN
        gudtGoukei.decSZEI_TAISYO_K = gudtGoukei.decSZEI_TAISYO_D

        gudtGoukei.decTPKEIN = 0

        gudtGoukei.decTAXKKIN = gudtGoukei.decTAXKIN

        gudtGoukei.decTSKKEI = gudtGoukei.decTSDKEI
        gudtGoukei.decTSKKEIS = gudtGoukei.decTSDKEIS
        gudtGoukei.decTSKKEIN = gudtGoukei.decTSDKEIN
        gudtGoukei.decTAXSKKIN = fncCheck_CLng(Format(dec消費税額SD, "##,###,###,##0"))
        gudtGoukei.decSZEI_TAISYO_SK = gudtGoukei.decSZEI_TAISYO_SD

        ' Called last because it reads lblTDkei and txtTAX, which were written above when blnDsp
        ' is True.
        subTotal_ALL()
    End Sub

    ''' <summary>
    ''' Works from the displayed strings, not from gudtGoukei, so a freight or tax value typed by
    ''' the user counts. Blank boxes are first set to "0", e.g. 10,000 + 800 + 500 gives 11300.
    ''' </summary>
    Private Sub subTotal_ALL()
        Dim intTotal As Integer
        Dim intNOW_tax As Integer
        Dim intNOW_Dkei As Integer
        Dim intNOW_Unsou As Integer

        intNOW_tax = 0
        intNOW_Dkei = 0
        intNOW_Unsou = 0
        intTotal = 0

        With Me
            If .lblTDkei.Text = "" Then .lblTDkei.Text = "0"
            If .txtUnsou.Text = "" Then .txtUnsou.Text = "0"
            If .txtTAX.Text = "" Then .txtTAX.Text = "0"

            intNOW_Dkei = fncCheck_CInt(.lblTDkei.Text)
            intNOW_Unsou = fncCheck_CInt(.txtUnsou.Text)
            intNOW_tax = fncCheck_CInt(.txtTAX.Text)

            intTotal = intNOW_Dkei + intNOW_tax + intNOW_Unsou

            ' The grand total box is filled only when gblnUse is set or the form is not in new
            ' mode, but mint総合計額 below is stored either way.
            If gblnUse Or genmMode <> 処理Mode.新規 Then
                .txtGoukei.Text = Format(intTotal, "##,###,###,##0")
            End If
        End With

        mint総合計額 = intTotal

        Return
    End Sub

    ''' <summary>
    ''' Shows a saved totals record instead of recalculating from the rows. The grand total is net
    ''' cost plus tax plus freight minus discount, e.g. 10000 + 1000 + 500 - 0 = 11500.
    ''' </summary>
    Private Sub sub表示_合計項目(ByVal mudtT As clsSITZ.ClsSITZ.Data_T)
        Dim decGKei As Decimal

        decGKei = mudtT.decTSDKEIN + mudtT.decTAXSKKIN + mudtT.decSORYO - mudtT.decNEBIKI

        If gbln数量小数桁 Then
            Me.lblTkosu.Text = Format(mudtT.decTKOSU, "##,###,###,##0.00")
        Else
            Me.lblTkosu.Text = Format(mudtT.decTKOSU, "##,###,###,##0")
        End If
        Me.lblTDkei.Text = Format(mudtT.decTSDKEIN, "##,###,###,##0")
        Me.lblTUkei.Text = Format(mudtT.decTUKEIN, "##,###,###,##0")

        Me.txtGoukei.Text = Format(decGKei, "##,###,###,##0")
        Me.txtTAX.Text = Format(mudtT.decTAXSKKIN, "##,###,###,##0")
        txtUnsou.Text = Format(mudtT.decSORYO, "##,###,###,##0")

        Return
    End Sub

#End Region

#Region "********** メニュー・Ｆキー処理用 **********"

    ''' <summary>
    ''' Returns 0 on success, -1 when a JAN cannot be obtained, or a negative value from fncAdd仕入バラ.
    ''' A negative result from fncAdd仕入バラ stops the row loop, but the arrays are still copied to
    ''' gobjSITZ.
    ''' </summary>
    Private Function fncMake仕入Data(ByVal enmMode As 処理Mode) As Integer
        Dim intCnt As Integer
        Dim intRtn As Integer
        Dim intSyu As Integer
        Dim intTenpo As Integer
        Dim intGyo As Integer
        Dim strKey As String

        intRtn = 0
        intSyu = 0

        ' Collects the purchase sub-records made by fncAdd仕入バラ, and these become gobjSITZ.mudtMB
        ' at the end.
        Dim mcolHacyuMb = New List(Of clsSITZ.ClsSITZ.Data_M)

        intSyu = cboKUBUN.SelectedIndex + 1
        intTenpo = fncCheck_CInt(txtTenpo.Text)
        intGyo = mintMaxGyo
        strKey = ""

        ' Recalculates first so that the header totals saved with the slip match the rows being
        ' written.
        subTotal_Mrs()

        gudtGoukei.intITAK = IIf(chkItaku.Checked = True, 1, 0)
        gudtGoukei.intDENPR = IIf(chkPrint.Checked = True, 1, 0)
        If genmMode = 処理Mode.新規 Then
            gudtGoukei.decSKEI = 0
            gudtGoukei.lngTEGATA = 0
            gudtGoukei.intTEDATE = 0
            gudtGoukei.decTESURYO = 0
            gudtGoukei.lngZAN = 0
        End If

        gudtGoukei.strMEMO = Me.txtBiko.Text.TrimEnd

        ' The class code is the combo position plus 1, with 8 more added beyond the second entry:
        ' index 2 gives 11.
        If intSyu > 2 Then intSyu = intSyu + 8

        With gobjSITZ
            .mudtKey.intS_DATE = fncCheck_CInt(Me.txtSDate.Text)
            .mudtKey.intTENPO = intTenpo
            .mudtKey.intKUBN = intSyu
            .mudtKey.intSIIRE = fncCheck_CInt(Me.txtSiire.Text)
            .mudtKey.intDDATE = fncCheck_CInt(Me.txtDDate.Text)
            .mudtKey.intDENP = fncCheck_CInt(Me.txtDenp.Text)
            '新規時にちょうあいチェック初期化
            If enmMode = 処理Mode.新規 Then
                .mudtKey.intCYOUAI = 0
            End If

            For intCnt = 0 To mrsMeisai.RowCount - 2
                With gudtMeisai(intCnt + 1)
                    If gblnColorNameType = False AndAlso .intCOLONO = 0 Then
                        .strCOLONAME = ""
                    End If
                    If gblnSizeNameType = False AndAlso .intSIZENO = 0 Then
                        .strSIZENAME = ""
                    End If

                    ' Rows not yet saved (intGYO = 0) get row numbers counting up from mintMaxGyo.
                    ' The key is that number followed by a 3-digit department, e.g. row 12 with
                    ' department 5 gives "12005".
                    If .intGYO = 0 Then
                        intGyo = intGyo + 1
                        strKey = intGyo.ToString + .intBUMON.ToString("000")
                    Else
                        strKey = .intGYO.ToString + .intBUMON.ToString("000")
                    End If
                    '新JAN設定
                    If .lngJAN = 0 And gintJan2Type > 0 Then
                        'jan取得は１から
                        .lngJAN = fncGetSameJanFromMrs(intCnt + 1)
                        'フォームで該当のJANが見つからなかったら商品から検索する。
                        If .lngJAN <= 0 Then
                            .lngJAN = fncGetSameJanFromSyohn(gudtMeisai(intCnt + 1), intTenpo)
                        End If
                    End If
                    ' Flag 2 marks a newly issued JAN, and flag 1 marks a carried-over JAN when
                    ' gblnSyohnFlag is False. The flag stays 0 when a carried-over JAN is kept and
                    ' gblnSyohnFlag is True.
                    .intJAN_Flag = 0
                    If .lngJAN = 0 Then
                        .lngJAN = fncGetNewJAN(strKey, .intMAKER)
                        .intJAN_Flag = 2
                        ' fncGetNewJAN signals failure with 0 or -2. Either one abandons the whole
                        ' slip before anything is copied to gobjSITZ.
                        If .lngJAN = 0 Then
                            MessageBox.Show("商品コードの自動取得に失敗しました。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return -1
                        ElseIf .lngJAN = -2 Then
                            MessageBox.Show("ラベル連番の再設定に失敗しました。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return -1
                        End If
                    Else
                        '新規でこの画面のJANじゃない場合は引き継がれたJANのため。
                        'フラグ立てで同一商品更新
                        If gblnSyohnFlag = False Then
                            .intJAN_Flag = 1
                        End If
                    End If
                    '紐づけ情報登録
                    SetUpdateHacyuInfo(intCnt + 1)

                    '仕入情報の存在する明細は仕入明細も同時作成
                    If .intMKUBN = 1 AndAlso .intchkDelete = 0 AndAlso .intERR = 0 Then
                        ' Only non-deleted, error-free rows with intMKUBN = 1 add purchase
                        ' sub-records.
                        intRtn = fncAdd仕入バラ(gudtMeisai(intCnt + 1), mcolHacyuMb, intTenpo)
                        If intRtn < 0 Then
                            Exit For
                        End If
                    End If

                    .lngTANTO = fncCheck_CInt(txtTanto.Text)
                    .intITAK = gudtGoukei.intITAK
                    .intSIRTAX = .intTAXKUBN
                    .decKKEI = .decDKEI
                    .decKKEIS = .decDKEIS
                    ' For tax class 1 the N amounts take the S values. For every other class they
                    ' take the base amounts.
                    If .intTAXKUBN = 1 Then
                        .decKKEIN = .decKKEIS
                    Else
                        .decKKEIN = .decKKEI
                    End If

                    .decSKKEI = .decSDKEI
                    .decSKKEIS = .decSDKEIS
                    If .intTAXKUBN = 1 Then
                        .decSKKEIN = .decSKKEIS
                    Else
                        .decSKKEIN = .decSKKEI
                    End If

                    ' The flag is only ever set here, never cleared, so a row keeps an earlier 1.
                    If .decBUDUMI_P <> .decBUDUMI_P1 Or .decBUDUMI_KIN <> .decBUDUMI_KIN1 Then
                        .intBUDUMI_FLG = 1
                    End If
                    .decPKEIN = 0 '任意計算

                    ' Convert.ToInt32 rounds halves to the even number, so 12.5 becomes 12 and
                    ' 13.5 becomes 14.
                    .intGENKA = Convert.ToInt32(.decDKIN)
                    .strNAME = fncTrimByteSize(.strNAME, 30)
                    .strHINKUBNNM = fncGetNM_MyTable(gdtbMAKER, .intMAKER)
                    .strHINKUBNNM = fncTrimByteSize(.strHINKUBNNM, 20)
                    .strKISETUNM = fncGetNM_MyTable(gdtb季節, .intKISETU)
                    .strBUMONNM = fncGetNM_MyTable(gdtbBUMON, .intBUMON)
                    ' In new mode, tag text already typed is kept. Otherwise the tag text is
                    ' replaced from the CM table whenever a code is set.
                    If enmMode = 処理Mode.新規 And Trim(.strMEMO1_TAG) <> "" Then
                        'すでに入力されているものは変更しない
                    ElseIf .intCM1 > 0 Then
                        .strMEMO1_TAG = fncGetNM_MyTable(gdtbCM, .intCM1)
                    End If
                    If enmMode = 処理Mode.新規 And Trim(.strMEMO2_TAG) <> "" Then
                        'すでに入力されているものは変更しない
                    ElseIf .intCM2 > 0 Then
                        .strMEMO2_TAG = fncGetNM_MyTable(gdtbCM, .intCM2)
                    End If

                    If gblnDDATEtoNDATE Then
                        .intNDATE = fncCheck_CInt(txtDDate.Text)
                    End If

                    '詳細件数分ラベルの値が指定されている場合にフラグを立てる
                    .intTAG_Flag = 0
                    ' A row needs both a tag quantity and a label number to get flag 2. Delete
                    ' mode or a deleted row resets the flag to 0 below.
                    If 0 < .decTAGKOSU And 0 < .intLABELNO Then
                        .intTAG_Flag = 2
                    End If
                    If genmMode = 処理Mode.削除 Or .intchkDelete = 1 Then
                        .intTAG_Flag = 0
                    End If

                    '自動編集用の増減数・旧JAN・旧個数・旧数量金額設定
                    If .intGYO = 0 Then
                        ' Rows not yet saved have no earlier values, so the change and old-value
                        ' fields start at zero.
                        .intZKOSIN = 0       '増減数
                        .lngJan_Old = 0      '旧商品コード
                        .decZKOSU_Old = 0    '旧個数
                        .decZDKEI_Old = 0   '旧金額ー消費税
                        .decZUKEI_Old = 0   '旧金額
                    Else
                        '存在するデータは事前に条件をもって設定済み
                    End If

                    '部門単価全て単価変更フラグ設定
                    .intALL_DKIN_Chg = 0
                    '品番が選択されている場合には品番変更フラグオン

                    .intHINBAN_Flag = 0
                    If .strHINBAN <> "" Then
                        .intHINBAN_Flag = 2
                    End If

                End With
            Next intCnt
            ReDim .mudtM(UBound(gudtMeisai) + 1)
            ReDim .mudtMB(mcolHacyuMb.Count)

            ' Arrays are reference types, so after this line gobjSITZ.mudtM and gudtMeisai are the
            ' same array.
            .mudtM = gudtMeisai
            ' Copying starts at index 1 and slot 0 stays empty, matching the 1-based rows. ReDim
            ' to Count gives Count + 1 slots.
            mcolHacyuMb.CopyTo(.mudtMB, 1)
        End With

        Return intRtn

    End Function

    ''' <summary>
    ''' Links row intIndex to its purchase-order line and sets the received count and completion
    ''' date. A row without an order slip or order line is unlinked by setting intHDenp to 0.
    ''' </summary>
    Private Sub SetUpdateHacyuInfo(ByVal intIndex As Integer)
        Dim decNowSIIRE As Decimal
        Dim decSHankei As Decimal
        decNowSIIRE = gudtIniValue(intIndex).decNowSIIRE

        With gudtMeisai(intIndex)
            If (0 = .intHDenp) Or (0 = .intHGyo) Then
                .intHDenp = 0
                Exit Sub
            End If
            ' New slip: the received count is the count received before plus this row's quantity.
            ' With 20 ordered and 12 already in, 8 remain, so a quantity of 8 marks the order
            ' finished.
            If genmMode = 処理Mode.新規 Then
                .intHSIDate = gobjSITZ.mudtKey.intS_DATE
                .intHSIKosu = CType(.decKOSU + decNowSIIRE, Integer)
                .intHSIDenp = fncCheck_CInt(txtDenp.Text)
                decSHankei = gudtIniValue(intIndex).decH_KOSU - decNowSIIRE
                If decSHankei <= .decKOSU Then
                    .intHSIENDDate = .intHSIDate
                End If
            Else
                '再取得
                .intHSIDate = 0
                .intHSIDenp = 0
                .intHTenpo = gobjSITZ.mudtKey.intTENPO
                .intHSiire = gobjSITZ.mudtKey.intSIIRE
                ' Outside new mode the order line is read again. The link is kept only if the read
                ' succeeds and the order's JAN matches the row's JAN.
                gobjHACY.mintKaisya = gintIni会社
                gobjHACY.mudtKey.intKAISYA = gintIni会社
                gobjHACY.mudtKey.intS_DATE = .intHSDate
                gobjHACY.mudtKey.intDENP = .intHDenp
                gobjHACY.mudtKey.intTENPO = .intHTenpo
                gobjHACY.mudtKey.intKUBN = 1
                gobjHACY.mudtKey.intSIIRE = .intHSiire
                '取得ヒット対合発注のJANが一致したら紐づけ
                If gobjHACY.FncHACYU_DATA_Get(.intHGyo) = True AndAlso 0 < gobjHACY.mintM_Raed_Max AndAlso gobjHACY.mudtM(1).lngJAN = .lngJAN Then
                    If .intchkDelete = 1 Or genmMode = 処理Mode.削除 Then
                        ' A deleted row, or delete mode, takes this slip's current share back out
                        ' of the order's received count, e.g. 13 - 10 = 3.
                        .intHSIKosu = CInt(gobjHACY.mudtM(1).decSIKOSU - decNowSIIRE)
                    Else
                        ' This slip's earlier share is swapped for its current quantity, e.g. 13
                        ' received, 10 of them earlier from this slip, and a new quantity of 6
                        ' gives 9.
                        .intHSIKosu = (gobjHACY.mudtM(1).decSIKOSU - decNowSIIRE) + .decKOSU
                    End If
                    ' The order line is marked finished once the received count reaches the
                    ' ordered quantity. Otherwise its end date is cleared.
                    If gobjHACY.mudtM(1).decKOSU <= .intHSIKosu Then
                        .intHSIENDDate = gobjSITZ.mudtKey.intS_DATE
                    Else
                        .intHSIENDDate = 0
                    End If
                Else
                    .intHDenp = 0
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Retries rows marked with intERR = 99999999 that are not deleted. A row whose product, if it
    ''' has a JAN, exists and is not deleted, and whose department exists, has its error cleared and
    ''' is painted green-yellow.
    ''' </summary>
    Private Sub subCheckUpdateMeisaiErr()
        Dim intCnt As Integer
        Dim intTenpo As Integer
        Dim blnFind As Boolean


        intTenpo = fncCheck_CInt(txtTenpo.Text)

        ReDim gobjSYOHN.mudtSYOHN(0)
        ReDim gobjBumon.mudtBUMON(0)
        ' Loops over gudtMeisai from 1, so the grid row for each entry is intCnt - 1.
        For intCnt = 1 To mrsMeisai.RowCount - 1
            With gudtMeisai(intCnt)
                If .intERR = 99999999 And .intchkDelete = 0 Then
                    If 0 < .lngJAN Then
                        gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                        gobjSYOHN.mudtSYOHN(0).mintTENPO = intTenpo
                        gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN
                        blnFind = gobjSYOHN.fnc商品_get
                        If blnFind Then
                            If gobjSYOHN.mudtSYOHN(0).mintDELDATE <> 0 Then
                                blnFind = False
                            End If
                        End If
                    Else
                        ' A row with no JAN skips the product lookup, so only its department is
                        ' checked.
                        blnFind = True
                    End If
                    If blnFind Then
                        '部門の存在チェック
                        gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                        gobjBumon.mudtBUMON(0).mintCD = .intBUMON
                        blnFind = gobjBumon.fnc部門_get
                        If blnFind Then
                            .intERR = 0
                            mrsMeisai.Rows(intCnt - 1).BackColor = Color.GreenYellow
                        End If
                    End If
                Else
                    '現状詳細行でＥＲＲの元があり得ない
                End If
            End With
        Next intCnt
    End Sub

    ''' <summary>
    ''' Returns the 0-based grid row of the first other non-deleted row with the same item number,
    ''' or -1 if there is none. Row intIn_MRow, also 0-based, is skipped.
    ''' </summary>
    Private Function fncCheckSameHINBAN(ByVal strHINBAN As String, ByVal intIn_MRow As Integer) As Integer
        Dim i As Integer

        '同一品番の存在行を返す　存在しないときは-1を返す

        For i = 0 To mrsMeisai.RowCount - 2
            With gudtMeisai(i + 1)
                If .intchkDelete = 0 AndAlso intIn_MRow <> i Then
                    If strHINBAN = .strHINBAN Then
                        Return i '同一品番有、行目を返す
                    End If
                End If
            End With
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Looks only at rows before intCneckGyo and returns a 1-based gudtMeisai index, unlike
    ''' fncCheckSameHINBAN, which returns a grid row.
    ''' </summary>
    Private Function fncCheckSameHINBAN2(ByVal strHINBAN As String, ByVal intCneckGyo As Integer) As Integer
        Dim i As Integer

        '同一品番の存在行を返す　存在しないときは-1を返す

        For i = 1 To intCneckGyo - 1
            With gudtMeisai(i)
                If strHINBAN = .strHINBAN AndAlso .intchkDelete = 0 Then
                    Return i '同一品番有、行目を返す
                End If
            End With
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Searches the gobjSITZ rows before intCneckIndex for a non-deleted row with the same item
    ''' number, colour and size names and the same four price fields, and returns its JAN, or -1 if
    ''' none matches.
    ''' </summary>
    Private Function fncGetJanCheckSameDataSITZ(ByVal intCneckIndex As Integer) As Long
        Dim i As Integer
        Dim mudtSITZ As clsSITZ.ClsSITZ.Data_M
        mudtSITZ = gobjSITZ.mudtM(intCneckIndex)
        'JAN取得　前行を参照し商品内容が同じならJANを返す。同じ商品がない場合は-1を返す

        For i = 1 To intCneckIndex - 1
            With gobjSITZ.mudtM(i)
                If mudtSITZ.strHINBAN = .strHINBAN AndAlso _
                    mudtSITZ.strCOLONAME = .strCOLONAME AndAlso _
                    mudtSITZ.strSIZENAME = .strSIZENAME AndAlso _
                    mudtSITZ.decUKIN = .decUKIN AndAlso _
                    mudtSITZ.decUKINS = .decUKINS AndAlso _
                    mudtSITZ.decDKIN = .decDKIN AndAlso _
                    mudtSITZ.decDKINS = .decDKINS AndAlso _
                    .intchkDelete = 0 Then
                    Return .lngJAN
                End If
            End With
        Next i
        Return -1

    End Function

    ''' <summary>
    ''' Returns the 1-based index of the first non-deleted row that has a tag quantity but no label
    ''' number. Returns 0 when every row is fine or when tags are turned off.
    ''' </summary>
    Private Function CheckTagValue() As Integer
        Dim intCnt As Integer
        Dim intGyo As Integer

        'タグ無し
        If 0 < gintTagDisable Then Return 0

        For intCnt = 0 To mrsMeisai.RowCount - 2
            intGyo = intCnt + 1
            With gudtMeisai(intGyo)
                If .intLABELNO = 0 AndAlso 0 < .decTAGKOSU AndAlso .intchkDelete = 0 Then
                    Return intGyo
                End If
            End With
        Next intCnt

        Return 0

    End Function

#End Region

#End Region

End Class
