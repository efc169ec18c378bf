' Loads an existing order slip into the purchase-entry form, and supports master lookups and grid
' input. fncGet_1発注伝票 fills the key of the shared gobjHACY object and reads the slip, using
' fncCheck同一発注日 to confirm that a bare slip number is unique. subDisp_1発注伝票 then works from
' whatever gobjHACY holds: subToMeisaiFromObjHacy turns its rows into gudtMeisai and gudtIniValue,
' the header fields are filled, the grid and totals are redrawn and the key fields are locked.
' fnc検索ByMasterGet configures the shared gFrmMs_Get dialog, shows it modally and returns the
' chosen code. Because gobjHACY, gobjSITZ and gobjSYOHN keep their keys between calls, each method
' overwrites every key field it relies on before reading.
Imports System.Linq.Enumerable
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.MultiRow.InputMan
Imports System.Drawing.Color
Imports System.Diagnostics
Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form


#Region "処理系 Function"
    '**********************************************************************************
    '   処理名：マスター参照
    ' 
    '   関数名：fnc検索ByMasterGet
    '
    '   機能：第１パラメータのマスターＮｏに対応する画面をコールする
    '   <引数>
    '       Pr_intMaster：マスター番号
    '       pr_lblNM   ：名称ラベル（省略可）
    '   <戻値>
    '       正常時：選択されたコード
    '       取消時：-１
    '   <機能>
    '       
    '   備考：
    '**********************************************************************************
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer _
                                    , Optional ByVal lblNM As Label = Nothing) As Long

        Dim lngRtn As Long
        ' Starts at -1 so that a cancelled dialog returns -1 and leaves lblNM untouched.
        lngRtn = -1

        ' Alias of the global dialog, so every setting written through it lands on gFrmMs_Get
        ' itself.
        Dim objFrmMs_Get As frmMASTER_GET.mfrmMASTER_GET = gFrmMs_Get

        '初期化
        With objFrmMs_Get
            ' Both condition slots are reset on every call because the same dialog instance is
            ' reused and would otherwise keep the previous lookup's ranges.
            .mblnInCond1_Flag = False '条件区分
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            'Version004Start
            .mblnInCond2_Flag = False '条件区分
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
            'Version004End
        End With

        '// パラメータ設定
        If intMaster < 0 Then
            ' A negative master number opens the same master as its absolute value. The sign
            ' survives in intMaster and is checked after the dialog closes: for example, -14 opens
            ' master 14 and then fills CntHP.mcntHP_NAME(8).
            objFrmMs_Get.mintInMaster = (intMaster * -1)     'マスター番号
        Else
            objFrmMs_Get.mintInMaster = intMaster
        End If

        objFrmMs_Get.mintInKaisya = gintIni会社

        ' Masters 3, 5 and 8 switch on condition 1 with a fixed range. For example, 8 gives a
        ' supplier range of 1 to 999999.
        Select Case objFrmMs_Get.mintInMaster
            Case 3
                With objFrmMs_Get
                    .mblnInCond1_Flag = True '条件区分
                    .mstrInCond1_Name = "店舗:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 999
                End With
            Case 5
                With objFrmMs_Get
                    .mblnInCond1_Flag = True '条件区分
                    .mstrInCond1_Name = "分類:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 9999
                End With
            Case 8
                With objFrmMs_Get
                    .mblnInCond1_Flag = True '条件区分
                    .mstrInCond1_Name = "仕入先:"
                    .mlngInCond1_From = 1
                    .mlngInCond1_To = 999999
                End With
            Case 131   '商品明細ﾊﾟﾀｰﾝ 「色」
                ' Codes 131, 133, 136 and 138 all open master 13 with a different sub number. 131
                ' also sets ranges but leaves mblnInCond1_Flag False from the reset above.
                objFrmMs_Get.mintInMaster = 13
                objFrmMs_Get.mintInMasterSub = 0
                'サイズ登録は未使用になった。
                objFrmMs_Get.mlngInCond1_From = 100
                objFrmMs_Get.mlngInCond1_To = 199
                objFrmMs_Get.mlngInCond2_From = 0
                objFrmMs_Get.mlngInCond2_To = 0
            Case 136   '// 季節
                objFrmMs_Get.mintInMaster = 13
                objFrmMs_Get.mintInMasterSub = 6
            Case 133
                objFrmMs_Get.mintInMaster = 13
                objFrmMs_Get.mintInMasterSub = 3
            Case 138
                objFrmMs_Get.mintInMaster = 13
                objFrmMs_Get.mintInMasterSub = 8		'// 品番（シーレ無し）
        End Select

        ' The height is 500 with one condition row and 525 when condition 2 is also flagged. With
        ' no condition flagged, Height is not assigned here.
        If objFrmMs_Get.mblnInCond1_Flag Then
            objFrmMs_Get.Height = 500
            If objFrmMs_Get.mblnInCond2_Flag Then
                objFrmMs_Get.Height = 525
            End If
        End If

        ' Only the alias is dropped; the dialog is shown and read back through gFrmMs_Get.
        objFrmMs_Get = Nothing

        ' mblnChk_Cancel is True only while the modal dialog is open and is cleared as soon as
        ' ShowDialog returns.
        mblnChk_Cancel = True

        gFrmMs_Get.ShowDialog()

        mblnChk_Cancel = False

        objFrmMs_Get = gFrmMs_Get

        ' mblnOutFlag set means a code was chosen. Otherwise the method returns -1 without
        ' touching focus or the label.
        If objFrmMs_Get.mblnOutFlag Then
            'マスタ毎の編集。
            Select Case intMaster
                Case -14
                    Me.CntHP.mcntHP_NAME(8) = objFrmMs_Get.mlngOutCD.ToString
                    Call subTANTO_Get(True)
                ' These masters keep focus where it is; every other master moves focus to the next
                ' control in tab order.
                Case 9, 5, 133, 136, 138

                Case Else
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End Select
            '入力された値を返す
            lngRtn = objFrmMs_Get.mlngOutCD
            If Not lblNM Is Nothing Then
                ' The returned name has trailing spaces trimmed before it is shown.
                lblNM.Text = objFrmMs_Get.mstrOutNM.TrimEnd()
            End If
        End If

        objFrmMs_Get = Nothing

        fnc検索ByMasterGet = lngRtn

    End Function

    '**********************************************************************************
    '   処理名：発注伝票　エクセル印刷用
    '   関数名：fncGetDenpCount
    '
    '   機能：Key情報より、発注伝票の行数を返す
    '   <引数>
    '   <戻値>
    '       発注伝票行数
    '   <機能>
    '   備考：  1)
    '          
    '**********************************************************************************
    Private Function fncGetDenpCount(ByVal blnFullKey As Boolean) As Integer
        Dim intKubun As Integer
        Dim intSDate As Integer
        Dim intDDate As Integer

        ' SelectedIndex is 0-based, hence the +1. Entries past the second are shifted by 8: for
        ' example, index 2 gives 3, which becomes 11.
        intKubun = cboKUBUN.SelectedIndex + 1
        intSDate = fncCheck_CInt(Me.txtSDate.Text)
        intDDate = fncCheck_CInt(Me.txtDDate.Text)

        If intKubun > 2 Then
            intKubun += 8
        End If

        With gobjSITZ

            .mintKaisya = gintIni会社
            .mudtKey.intKAISYA = gintIni会社
            ' The start-date key is filled only when gbln開成商事 is set; otherwise it is 0.
            If gbln開成商事 Then
                .mudtKey.intS_DATE = intSDate
            Else
                .mudtKey.intS_DATE = 0
            End If
            .mudtKey.intTENPO = fncCheck_CInt(Me.txtTenpo.Text)
            .mudtKey.intKUBN = intKubun
            .mudtKey.intSIIRE = fncCheck_CInt(Me.txtSiire.Text)
            ' When blnFullKey is False, the slip-date key is zeroed so that date does not narrow
            ' the count.
            .mudtKey.intDDATE = CInt(IIf(blnFullKey, intDDate, 0))
            .mudtKey.intDENP = fncCheck_CInt(Me.txtDenp.Text)

            ' データがなくても１行増やしてるのでこのままではm_Max=0にならない
            If gintTabOrder = 1 Then
                ' In tab order 1, store, supplier and both date keys are cleared, leaving company,
                ' kubun and slip number as the key.
                .mudtKey.intS_DATE = 0
                .mudtKey.intTENPO = 0
                .mudtKey.intSIIRE = 0
                .mudtKey.intDDATE = 0
            End If
            
            ' Returns the count straight from FncSITZ_Check_SEQ, after the key was fully set
            ' above.
            fncGetDenpCount = gobjSITZ.FncSITZ_Check_SEQ()

        End With

    End Function

    '**********************************************************************************
    '   処理名：発注伝票取得処理
    ' 
    '   関数名：fncGet_1発注伝票
    '
    '   機能：発注伝票情報の取得
    '   <引数>
    '   <戻値>
    '   <機能>
    '   備考：
    '**********************************************************************************
    Private Function fncGet_1発注伝票(ByVal intS_DATE As Integer _
                                    , Optional ByVal intHTenpo As Integer = 0) As Boolean
        Dim blnRtn As Boolean
        Dim intTenpo As Integer
        Dim intSiire As Integer

        Dim strWarningMes As String = ""

        blnRtn = False

        '//　発注伝票の取得
        intTenpo = fncCheck_CInt(txtTenpo.Text)
        intSiire = fncCheck_CInt(txtSiire.Text)

        With gobjHACY

            .mintKaisya = gintIni会社
            .mudtKey.intKAISYA = gintIni会社
            .mudtKey.intS_DATE = intS_DATE
            ' With intS_DATE = 0, store and supplier are zeroed so the read matches on slip number
            ' alone. A positive intHTenpo still overrides the store in either case.
            .mudtKey.intTENPO = IIf(intS_DATE = 0, 0, intTenpo)
            If intHTenpo > 0 Then
                .mudtKey.intTENPO = intHTenpo
            End If
            ' Order slips are always read with kubun 1.
            .mudtKey.intKUBN = 1
            .mudtKey.intSIIRE = IIf(intS_DATE = 0, 0, intSiire)
            .mudtKey.intDENP = fncCheck_CInt(txtH_Denp.Text)
            blnRtn = gobjHACY.FncHACYU_DATA_Get(0)

            If blnRtn Then
                ' A read by bare slip number can match several slips. fncCheck同一発注日 compares the
                ' row count just read with a count for the same key, and a mismatch makes the user
                ' pick through the lookup instead.
                If intS_DATE = 0 AndAlso _
                   fncCheck同一発注日(gobjHACY) = False Then
                    ' 非連番のとき
                    strWarningMes = "この発注伝票番号は複数あります。" + vbCrLf + _
                                    "    検索で選択して下さい。"

                    MessageBox.Show(strWarningMes, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Return False

                ElseIf gobjHACY.mintM_Raed_Max > 0 Then
                Else
                    strWarningMes = "この発注伝票はありません。" + vbCrLf + _
                                    "    処理を中止します"

                    MessageBox.Show(strWarningMes, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Return False
                End If

            End If

        End With

        Return blnRtn
    End Function

    '**********************************************************************************
    '   処理名：発注伝票の表示処理
    ' 
    '   関数名：subDisp_1発注伝票
    '
    '   機能：発注伝票情報の表示
    '   <引数>
    '   <戻値>
    '   <機能>
    '   備考：
    '**********************************************************************************
    Private Sub subDisp_1発注伝票()
        Dim strWarningMes As String

        strWarningMes = ""

        '//　発注伝票の表示

        gintReadMax = gobjHACY.mintM_Raed_Max

        Call subToMeisaiFromObjHacy(gobjHACY _
                                    , gintReadMax)

        If fncGetSiireInfo(gobjHACY.mudtKey.intSIIRE) = False Then
            strWarningMes = "仕入先情報 なし"
        End If

        With Me

            ' 店舗情報
            .txtTenpo.Text = gobjHACY.mudtKey.intTENPO.ToString
            .lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo.Text))

            ' The person in charge is taken from the first detail row (index 1), so it depends on
            ' subToMeisaiFromObjHacy having filled gudtMeisai first.
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gudtMeisai(1).lngTANTO)
            .txtTanto.Text = gudtMeisai(1).lngTANTO.ToString
            .txtH_Denp.Text = gobjHACY.mudtKey.intDENP.ToString

            ' 仕入先情報
            .txtSiire.Text = gobjHACY.mudtKey.intSIIRE.ToString

            ' 備考

            .txtBiko.Text = gobjHACY.mudtM(1).strMEMO1


            ' 委託
            .chkItaku.Checked = CBool(gobjHACY.mudtM(1).intITAK)

        End With

        ' The grid is redrawn before the totals are computed from it, and the function keys are
        ' then set for the current mode.
        Call subDisp_MrsGrid(gintReadMax, True)

        '合計金額の表示
        subTotal_Mrs(True)

        Call sub処理区分Fkey設定(genmMode)

        With Me

            ' The key fields that identify the loaded slip are disabled so that the slip cannot be
            ' re-keyed while it is being edited. Input then starts at the date.
            .cboKUBUN.Enabled = False
            .txtH_Denp.Enabled = False

            .txtTenpo.Enabled = False
            .cboTenpo.Enabled = False
            .txtSiire.Enabled = False
            .cboSiire.Enabled = False
            .chkItaku.Enabled = False

        End With

        txtSDate.Focus()

    End Sub

    '**********************************************************************************
    '   処理名：同一発注処理
    ' 
    '   関数名：fncCheck同一発注日
    '
    '   機能：同一発注伝票内の発注日リードの可否を返す
    '   <引数>
    '   <戻値>
    '   <機能>
    '   備考：
    '**********************************************************************************
    Private Function fncCheck同一発注日(ByVal objHacyDenp As clsHACY.ClsHACY) As Boolean
        Dim blnRtn As Boolean
        Dim intGyoCount As Integer

        blnRtn = False

        ' The row count is captured before gobjHACY's key is rewritten, because the check below
        ' uses the same shared object.
        intGyoCount = objHacyDenp.mintM_Raed_Max

        '//　発注伝票の取得

        With gobjHACY

            .mintKaisya = gintIni会社
            .mudtKey.intKAISYA = gintIni会社
            .mudtKey.intS_DATE = objHacyDenp.mudtKey.intS_DATE
            .mudtKey.intTENPO = objHacyDenp.mudtKey.intTENPO
            .mudtKey.intKUBN = 1
            .mudtKey.intSIIRE = objHacyDenp.mudtKey.intSIIRE
            ' この処理だけは,Key項目以外のデータが入ってるが
            .mudtKey.intDENP = objHacyDenp.mudtKey.intDENP

            ' True only when FncHACYU_Check returns exactly the earlier row count. For example, 4
            ' rows read against a check result of 6 gives False, and the caller warns.
            If intGyoCount = gobjHACY.FncHACYU_Check(False) Then
                blnRtn = True
            End If

        End With

        fncCheck同一発注日 = blnRtn

    End Function

    '**********************************************************************************
    '   処理名：仕入伝票情報を仕入伝票明細情報にする処理
    ' 
    '   関数名：Call subToMeisaiFromObjHacy
    '
    '   機能：発注伝票情報を仕入伝票情報にする
    '   <引数>
    '   <戻値>
    '   <機能>
    '   備考：
    '**********************************************************************************
    Private Sub subToMeisaiFromObjHacy(ByVal objHACY As clsHACY.ClsHACY, _
                                    ByVal intReadMax As Integer)

        Dim intGyo As Integer
        Dim intCount As New Integer


        '一覧表示項目
        '行
        ReDim Preserve gudtMeisai(intReadMax + 5)
        ReDim Preserve gudtIniValue(intReadMax + 5)
        For intGyo = 1 To intReadMax

            With gudtMeisai(intGyo)
                .intGYO = 0
                .intBGYO = 0

                .lngTANTO = objHACY.mudtM(intGyo).lngTANTO
                .intMAKER = objHACY.mudtM(intGyo).intMAKER
                .intBUMON = objHACY.mudtM(intGyo).intBUMON
                .lngJAN = objHACY.mudtM(intGyo).lngJAN
                .intTOKUBAI = objHACY.mudtM(intGyo).intTOKUBAI
                .intHAHOU = objHACY.mudtM(intGyo).intHAHOU
                .intITAK = objHACY.mudtM(intGyo).intITAK
                .intTAXKUBN = objHACY.mudtM(intGyo).intTAXKUBN

                ' 還元率、還元額取得
                gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}
                gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                gobjSYOHN.mudtSYOHN(0).mintTENPO = objHACY.mudtKey.intTENPO
                gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN

                ' The rebate rates are copied only when the product is found and has no deletion
                ' date. Otherwise decBUDUMI_P and decBUDUMI_KIN are not assigned in this loop.
                If gobjSYOHN.fnc商品_get And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                    .decBUDUMI_P = gobjSYOHN.mudtSYOHN(0).mdecBUDUMI_P
                    .decBUDUMI_KIN = gobjSYOHN.mudtSYOHN(0).mdecBUDUMI_KIN
                End If


                ' The quantity still due is the ordered quantity minus the quantity already
                ' received. For example, 10 ordered with 4 received gives 6, while 10 ordered with
                ' 12 received is clamped to 0 and the row is flagged with intchkDelete = 1.
                .decKOSU = objHACY.mudtM(intGyo).decKOSU - objHACY.mudtM(intGyo).decSIKOSU
                .intchkDelete = 0
                If .decKOSU <= 0 Then
                    .decKOSU = 0
                    .intchkDelete = 1
                End If

                .decSDKIN = objHACY.mudtM(intGyo).decSDKIN
                .decSDKINS = objHACY.mudtM(intGyo).decSDKINS

                If .decSDKIN = 0 Then
                    .decBUDUMI_PKIN = 0
                    .decDKIN = 0
                    .decDKINS = 0
                Else
                    ' The percentage helper returns the cost including the rebate, so subtracting
                    ' the base leaves only the increment. For example, a base of 1000 returning
                    ' 1030 gives 30; adding a fixed amount of 5 makes decDKIN 1035.
                    .decBUDUMI_PKIN = fncGetパーセント歩積み額(.decSDKIN, gint歩積み端数処理, .decBUDUMI_P) - .decSDKIN

                    .decDKIN = .decSDKIN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                    ' The tax-included cost is computed for the department and the form's slip
                    ' date, so txtDDate must already hold the date.
                    .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON, fncCheck_CInt(Me.txtDDate.Text))
                End If
                .decUKIN = objHACY.mudtM(intGyo).decUKIN
                .decUKINS = objHACY.mudtM(intGyo).decUKINS

                ' Each total is the unit value times the remaining quantity. For example, 1035 × 6
                ' gives a decDKEI of 6210; a clamped row totals 0.
                .decSDKEI = .decSDKIN * .decKOSU
                .decSDKEIS = .decSDKINS * .decKOSU
                .decBUDUMI_PKEI = .decBUDUMI_PKIN * .decKOSU
                .decBUDUMI_KEI = .decBUDUMI_KIN * .decKOSU
                .decDKEI = .decDKIN * .decKOSU
                .decDKEIS = .decDKINS * .decKOSU
                .decUKEI = .decUKIN * .decKOSU
                .decUKEIS = .decUKINS * .decKOSU

                .intZKOSIN = 0

                .strHINBAN = objHACY.mudtM(intGyo).strHINBAN
                .intCOLONO = objHACY.mudtM(intGyo).intCOLONO
                .intSIZENO = objHACY.mudtM(intGyo).intSIZENO
                .intKISETU = objHACY.mudtM(intGyo).intKISETU

                ' The SK and K totals start equal to the SD and D totals.
                .decSKKEI = .decSDKEI
                .decSKKEIS = .decSDKEIS
                .decKKEI = .decDKEI
                .decKKEIS = .decDKEIS
                '2011.11.04
                If .intTAXKUBN = 1 Then                     '// 明細の課税区分＝内税の場合
                    .decSDKINN = .decSDKINS
                    .decDKINN = .decDKINS
                    .decUKINN = .decUKINS
                    .decKKEIN = .decKKEIS
                Else
                    .decSDKINN = .decSDKIN
                    .decDKINN = .decDKIN
                    .decUKINN = .decUKIN
                    .decKKEIN = .decKKEI
                End If

                .decDKEIN = .decDKINN * .decKOSU        '// 原価金額計（内）
                .decSDKEIN = .decSDKINN * .decKOSU      '// 売上金額計（内）
                .decUKEIN = .decUKINN * .decKOSU        '  2012.01.31
                .decPKEIN = 0


                .intNDATE = objHACY.mudtM(intGyo).intNDATE

                ' These fields link each row back to its source slip key and row numbers.
                .intHSDate = objHACY.mudtKey.intS_DATE
                .intHDenp = objHACY.mudtKey.intDENP
                .intHGyo = objHACY.mudtM(intGyo).intGYO
                .intMGyo = objHACY.mudtM(intGyo).intMGYO
                .strCOLONAME = objHACY.mudtM(intGyo).strCOLONAME
                .strSIZENAME = objHACY.mudtM(intGyo).strSIZENAME
                .intSIZEPAT = objHACY.mudtM(intGyo).intSIZEPAT
                .intHTenpo = objHACY.mudtKey.intTENPO
                .intHSiire = objHACY.mudtKey.intSIIRE

                .intHSIDate = objHACY.mudtM(intGyo).intSIDATE
                .intHSIKosu = objHACY.mudtM(intGyo).decSIKOSU
                .intHSIDenp = objHACY.mudtM(intGyo).intSIDENP
                .intHSIENDDate = objHACY.mudtM(intGyo).intSIENDDATE
                .intSIENDDATE = objHACY.mudtM(intGyo).intSIENDDATE

                .intNDATE1 = objHACY.mudtM(intGyo).intNDATE1
                .intGENKA = objHACY.mudtM(intGyo).intGENKA
                .intPRES = objHACY.mudtM(intGyo).intPRES
                .intLABELNO = objHACY.mudtM(intGyo).intLABELNO
                .strMEMO1_TAG = "" + objHACY.mudtM(intGyo).strMEMO1
                .strMEMO2_TAG = "" + objHACY.mudtM(intGyo).strMEMO2

                '修正のため仕入済数の減算行われている
                ' 都度仕入の数も算出用の初期値
                gudtIniValue(intGyo).decNowSIIRE = objHACY.mudtM(intGyo).decSIKOSU
                gudtIniValue(intGyo).decH_KOSU = objHACY.mudtM(intGyo).decKOSU

            End With

        Next

    End Sub

#End Region

#Region "MultiRow 共通処理関連　追加部分"
    Private Sub mrsMeisai_EditingControlShowing(ByVal sender As Object, e As GrapeCity.Win.MultiRow.EditingControlShowingEventArgs) Handles mrsMeisai.EditingControlShowing
        ' EditingControlShowing イベント発生時の処理

        ''キーイベント追加
        If TypeOf (e.Control) Is Control Then
            ' キー割り当てスクリプト
            RemoveHandler e.Control.KeyDown, AddressOf EditingControl_KeyDown
            ' Removing before adding keeps a reused editing control from collecting duplicate
            ' handlers each time it is shown.
            AddHandler e.Control.KeyDown, AddressOf EditingControl_KeyDown

            'ダブルクリック Scriptイベント追加
            '変更2013/04/03
            RemoveHandler e.Control.DoubleClick, AddressOf EditingControl_DoubleClick
            AddHandler e.Control.DoubleClick, AddressOf EditingControl_DoubleClick


            ' KeyPress filtering is attached only when the current cell is a NumericUpDownCell;
            ' KeyDown and DoubleClick are attached for every editor.
            If Not TypeOf (Me.mrsMeisai.CurrentCell) Is NumericUpDownCell Then
                Return
            End If

            RemoveHandler e.Control.KeyPress, AddressOf EditingControl_KeyPress
            AddHandler e.Control.KeyPress, AddressOf EditingControl_KeyPress

        End If

    End Sub

    ''' <summary>
    ''' キープレスイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub EditingControl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        Debug.WriteLine(CStr(e.KeyChar))

        ' The cast relies on the handler being attached only while a NumericUpDownCell is being
        ' edited.
        Dim cell As GrapeCity.Win.MultiRow.NumericUpDownCell = CType(mrsMeisai.CurrentCell, GrapeCity.Win.MultiRow.NumericUpDownCell)

        Select Case e.KeyChar
            'BS、CR であれば入力を許可する
            Case vbBack, vbCr
                Return
        End Select

        'マイナス値の入力は最小値が０より低い場合のみ許可する
        If e.KeyChar = "-"c Then
            ' A minus sign is accepted only when the cell's Minimum is below 0, and it skips the
            ' length check below.
            If cell.Minimum >= 0 Then
                e.Handled = True
            End If

            Exit Sub
        End If
        '小数点入力は小数点桁数が０のときは許可しない
        If e.KeyChar = "."c Then
            ' A decimal point is blocked only for cells with zero decimal places; otherwise it is
            ' accepted without further checks.
            If cell.DecimalPlaces = 0 Then
                e.Handled = True
            End If

            Exit Sub
        End If

        Dim txt As Control

        txt = CType(sender, Control)

        If txt.Text Is Nothing Then
            Return
        End If

        Dim intLen As Integer

        Dim tmp As String
        tmp = txt.Text

        ' Only the integer part is measured: digits before the decimal point, with commas removed.
        ' The text is taken before the pressed key is applied.
        Dim idx As Integer = tmp.IndexOf("."c)

        If idx >= 0 Then
            tmp = tmp.Substring(0, idx)
        End If
        tmp = tmp.Replace(",", "")

        intLen = Len(tmp)

        ' The length is compared with the character length of Maximum. For example, with a Maximum
        ' of 9999 and the text "12,345", the length 5 exceeds 4, so the keystroke is discarded.
        If intLen > cell.Maximum.ToString.Length Then
            e.Handled = True
        End If


    End Sub

#End Region

    ''' <summary>
    ''' 全てのセルのバックカラーを指定した色に設定する
    ''' </summary>
    ''' <param name="intMRow">対象の行</param>
    ''' <param name="color">設定する色</param>
    ''' <remarks>GradientStyle.Low2HighVertical と GradientStyle.Solid を行き来すると
    ''' 背景色が反映されない不具合対応：https://jira.grapecity.co.jp/browse/MGTC-10528
    ''' </remarks>
    Private Sub ChageRowColor(ByVal intMRow As Integer, ByVal color As System.Drawing.Color)

        Dim sec As GrapeCity.Win.MultiRow.Section = Me.mrsMeisai.Rows(intMRow)

        For Each c As GrapeCity.Win.MultiRow.Cell In sec.Cells
            ' Each cell is forced to a solid style and then given the same normal and disabled
            ' background, so enabled and disabled cells in the row match.
            c.Style.GradientStyle = GrapeCity.Win.MultiRow.GradientStyle.Solid
            c.Style.BackColor = color
            c.Style.DisabledBackColor = color
        Next

    End Sub

    ''' <summary>
    ''' マイナス値を赤色に設定する。
    ''' </summary>
    ''' <param name="intMRow">対象の行(1始まり)</param>
    ''' <remarks></remarks>
    Private Sub SetForeColor(ByVal intMRow As Integer)

        Dim sec As GrapeCity.Win.MultiRow.Section = Me.mrsMeisai.Rows(intMRow)
        For Each c As GrapeCity.Win.MultiRow.Cell In sec.Cells
            If TypeOf c Is NumericUpDownCell Then
                ' CDec turns an empty value into 0, so empty numeric cells are drawn black; only
                ' values below zero turn red.
                If CDec(c.Value) < 0 Then
                    c.Style.ForeColor = Color.Red
                Else
                    c.Style.ForeColor = Color.Black
                End If
            End If
        Next

    End Sub
#Region "XMLファイル作成処理関連"
    ' 2019/07/29 add start 0721 商品券取扱開始に伴うXML内の項目追加
    Public Structure XmlData
        ''' <summary>
        ''' Every field is a String, so numeric values such as store or slip numbers must be
        ''' converted to text by whoever fills the structure.
        ''' </summary>
        Public Xml名称 As String
        Public XmlTitle As String
        Public XmlMyPrinter As String
        Public Xml区分 As String
        Public Xml委託仕入 As String
        Public Xml伝票印刷 As String
        Public Xml店舗 As String
        Public Xml仕入先 As String
        Public Xml備考 As String
        Public Xml担当者 As String
        Public Xml処理日付 As String
        Public Xml伝票日付 As String
        Public Xml伝票番号 As String
        Public Xml発注伝番 As String
        Public XmlMAKER As String
    End Structure
    ' 2019/07/29 end

#End Region

End Class
