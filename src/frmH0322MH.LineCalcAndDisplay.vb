' Keeps each detail row's cost, selling price and rebate amounts consistent, and paints those
' records into the mrsMeisai grid. Grid row n always maps to gudtMeisai(n + 1). The subCell_
' routines run when one value is entered; they derive the row's other unit prices, using tax class
' intTAXKUBN 0, 1 or 2, and show a message box on any other class. subDisp_MeisaiArray then
' recomputes the rounded totals for that row and refreshes it. subDisp_MrsGrid fills the whole
' grid after a read, and calls SetTagInfo and the product lookup first for each row that has a
' JAN.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports GrapeCity.Win.MultiRow

Imports GrapeCity.ActiveReports                 'に必ず追加すること
Imports GrapeCity.ActiveReports.SectionReportModel 'に必ず追加すること
Imports clsCommDB
Imports clsSITZ
Imports clsHACY

Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form

#Region "サ ブ（セ ル）"

    ''' <summary>
    ''' Takes the cost price typed for a row and rebuilds decSDKIN, decSDKINS, the percentage rebate
    ''' and decDKIN/decDKINS. The date passed to the tax helpers comes from txtDDate, while the
    ''' other cell routines use txtSDate.
    ''' </summary>
    Private Sub subCell_DKIN(ByVal intMRow As Integer, ByVal decDKINN As Decimal)
        Dim strWork As String
        Dim intNOUHIN As Integer

        intNOUHIN = fncCheck_CInt(Me.txtDDate.Text)
        With gudtMeisai(intMRow + 1)
            Select Case .intTAXKUBN
                Case 0      '内税
                    ' Returns early when the value is unchanged, so re-entering the same figure
                    ' does not recompute anything.
                    If .decSDKIN = decDKINN Then Exit Sub
                    ' Only the difference is kept. For example, if fncGetパーセント歩積み額 returns 1030
                    ' for 1000, decBUDUMI_PKIN becomes 30.
                    .decBUDUMI_PKIN = fncGetパーセント歩積み額(decDKINN, gint歩積み端数処理, .decBUDUMI_P) - decDKINN
                    .decSDKIN = decDKINN
                    .decSDKINS = fncGet税込額(.decSDKIN, gint端数処理, .intBUMON, intNOUHIN)
                    ' This product is not rounded; subDisp_MeisaiArray later replaces decSDKEI
                    ' with a rounded value.
                    .decSDKEI = .decSDKIN * .decKOSU

                    ' A zero base price clears decDKIN/decDKINS, so the fixed decBUDUMI_KIN is not
                    ' charged on an empty row.
                    If .decSDKIN = 0 Then
                        .decDKIN = 0
                        .decDKINS = 0
                    Else
                        ' Continuing the example, with decBUDUMI_KIN = 20 this gives 1000 + 30 +
                        ' 20 = 1050.
                        .decDKIN = decDKINN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                        .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON, intNOUHIN)
                    End If
                Case 1      '外税
                    ' For class 1, the entered figure is compared with and stored as decSDKINS.
                    ' The rebate is figured from the value that fncGet税抜額 derives from it.
                    If .decSDKINS = decDKINN Then Exit Sub
                    .decSDKIN = fncGet税抜額(decDKINN, gint端数処理, .intBUMON, intNOUHIN)
                    .decBUDUMI_PKIN = fncGetパーセント歩積み額(.decSDKIN, gint歩積み端数処理, .decBUDUMI_P) - .decSDKIN
                    .decSDKINS = decDKINN

                    If .decSDKIN = 0 Then
                        .decDKIN = 0
                        .decDKINS = 0
                    Else
                        .decDKIN = .decSDKIN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                        .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON, intNOUHIN)
                    End If
                ' For class 2, no tax conversion is applied: the entered value fills both the
                ' plain and S fields. decDKINS and decDKIN receive the same sum.
                Case 2      '非課税
                    .decSDKIN = decDKINN
                    .decSDKINS = decDKINN
                    .decBUDUMI_PKIN = fncGetパーセント歩積み額(decDKINN, gint歩積み端数処理, .decBUDUMI_P) - decDKINN

                    If .decSDKIN = 0 Then
                        .decDKIN = 0
                        .decDKINS = 0
                    Else
                        .decDKINS = decDKINN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                        .decDKIN = decDKINN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                    End If
                ' On an unknown tax class the record is left untouched.
                Case Else
                    strWork = "税区分データが不正です。  TAXKUBN = " & .intTAXKUBN.ToString
                    MessageBox.Show(strWork, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Stores the entered selling price in decUKIN, then compares it with the stored decUKINS.
    ''' decUKIN is set before the tax class is checked, so it changes even when the class is
    ''' rejected.
    ''' </summary>
    Private Sub subCell_UKIN(ByVal intMRow As Integer, ByVal decUKINN As Decimal)
        Dim strWork As String
        Dim intNOUHIN As Integer
        Dim decKINGAKU1 As Decimal                     '計算後の金額

        intNOUHIN = fncCheck_CInt(Me.txtSDate.Text)
        With gudtMeisai(intMRow + 1)
            .decUKIN = decUKINN

            Select Case .intTAXKUBN
                Case 0, 1
                    decKINGAKU1 = fncGet税込額(.decUKIN, gint端数処理, .intBUMON, intNOUHIN)
                Case 2
                    decKINGAKU1 = decUKINN
                Case Else
                    strWork = "税区分データが不正です。  TAXKUBN = " & .intTAXKUBN.ToString
                    MessageBox.Show(strWork, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select

            ' A zero decUKINS is filled with the computed value. A nonzero one is kept as entered
            ' and only checked against the computed value.
            If .decUKINS = 0 Then
                .decUKINS = decKINGAKU1
            Else
                ' The warning needs a positive threshold and a gap at least that large. With
                ' threshold 10 and decUKINS 1100, a computed 1080 (gap 20) warns, while 1095 (gap
                ' 5) does not.
                If gintCheck差額 > 0 AndAlso Math.Abs(.decUKINS - decKINGAKU1) >= gintCheck差額 Then
                    strWork = "計算上の税込金額は  " & decKINGAKU1.ToString("#,##0") & "  です。" & vbCrLf & _
                              "　　　　ご確認ください。"
                    MessageBox.Show(strWork, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Mirror of subCell_UKIN: stores decUKINS, derives a value through fncGet税抜額 and fills decUKIN
    ''' only when it is zero. Otherwise it just warns on a gap of at least gintCheck差額.
    ''' </summary>
    Private Sub subCell_UKINS(ByVal intMRow As Integer, ByVal decUKINN As Decimal)
        Dim strWork As String
        Dim intNOUHIN As Integer
        Dim decKINGAKU1 As Decimal                     '計算後の金額

        intNOUHIN = fncCheck_CInt(Me.txtSDate.Text)
        With gudtMeisai(intMRow + 1)
            .decUKINS = decUKINN

            Select Case .intTAXKUBN
                Case 0, 1
                    decKINGAKU1 = fncGet税抜額(.decUKINS, gint端数処理, .intBUMON, intNOUHIN)
                Case 2
                    decKINGAKU1 = decUKINN
                Case Else
                    strWork = "税区分データが不正です。  TAXKUBN = " & .intTAXKUBN.ToString
                    MessageBox.Show(strWork, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select

            If .decUKIN = 0 Then
                .decUKIN = decKINGAKU1
            Else
                If gintCheck差額 > 0 AndAlso Math.Abs(.decUKIN - decKINGAKU1) >= gintCheck差額 Then
                    strWork = "計算上の税抜金額は  " & decKINGAKU1.ToString("#,##0") & "  です。" & vbCrLf & _
                              "　　　　ご確認ください。"
                    MessageBox.Show(strWork, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Recomputes the percentage rebate from the current decSDKIN after the rate changes, then
    ''' rebuilds decDKIN and decDKINS. There is no early exit, so the amounts are recomputed even
    ''' when the rate is unchanged.
    ''' </summary>
    Private Sub subCell_BUDUMIP(ByVal intMRow As Integer, ByVal decBUDUMIP As Decimal)
        Dim intNOUHIN As Integer
        intNOUHIN = fncCheck_CInt(Me.txtSDate.Text)

        With gudtMeisai(intMRow + 1)
            .decBUDUMI_P = decBUDUMIP                                   '歩積み率の再セット
            .decBUDUMI_PKIN = fncGetパーセント歩積み額(.decSDKIN, gint歩積み端数処理, .decBUDUMI_P) - .decSDKIN
            If .decSDKIN = 0 Then
                .decDKIN = 0
                .decDKINS = 0
            Else
                .decDKIN = .decSDKIN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON, intNOUHIN)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The Integer amount is widened into decBUDUMI_KIN. decBUDUMI_PKIN is not recomputed, so it
    ''' must already match the current decSDKIN.
    ''' </summary>
    Private Sub subCell_BUDUMIKIN(ByVal intMRow As Integer, ByVal intBUDUMIKIN As Integer)
        Dim intNOUHIN As Integer
        intNOUHIN = fncCheck_CInt(Me.txtSDate.Text)

        With gudtMeisai(intMRow + 1)
            .decBUDUMI_KIN = intBUDUMIKIN                                   '歩積み金額の再セット
            If .decSDKIN = 0 Then
                .decDKIN = 0
                .decDKINS = 0
            Else
                .decDKIN = .decSDKIN + .decBUDUMI_PKIN + .decBUDUMI_KIN
                .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON, intNOUHIN)
            End If

        End With
    End Sub

#End Region
#Region "サ ブ（表示&セット）"

    ''' <summary>
    ''' Writes one record back to its grid row and recomputes every total from unit price × decKOSU.
    ''' The record is updated along the way: cached color and size names, rounded totals and the N
    ''' fields.
    ''' </summary>
    Private Sub subDisp_MeisaiArray(ByVal intMRow As Integer)

        Dim strColorORSizeName As String = ""

        With gudtMeisai(intMRow + 1)
            'セル格納
            Me.mrsMeisai(intMRow, "JAN").Value = .lngJAN
            Me.mrsMeisai(intMRow, "MAKER").Value = .intMAKER
            Me.mrsMeisai(intMRow, "HINBAN").Value = .strHINBAN
            Me.mrsMeisai(intMRow, "BUMON").Value = .intBUMON
            Me.mrsMeisai(intMRow, "JAN_NM").Value = .strNAME

            ' When the name flag is off, the name is looked up from the code table. The cell shows
            ' the code padded to 4 characters plus the name, for example "  12 : name". The
            ' looked-up name is stored back into the record.
            If gblnColorNameType Then
                Me.mrsMeisai(intMRow, "COLOR").Value = .strCOLONAME
            Else
                strColorORSizeName = fncGetNM_MyTable(gdtbColor, .intCOLONO)
                Me.mrsMeisai(intMRow, "COLOR").Value = .intCOLONO.ToString.PadLeft(4) & " : " & strColorORSizeName
                .strCOLONAME = strColorORSizeName
            End If

            If gblnSizeNameType Then
                Me.mrsMeisai(intMRow, "SIZE").Value = .strSIZENAME
            Else
                strColorORSizeName = fncGetNM_MyTable(gdtbSIZE, .intSIZENO)
                Me.mrsMeisai(intMRow, "SIZE").Value = .intSIZENO.ToString.PadLeft(4) & " : " & strColorORSizeName
                .strSIZENAME = strColorORSizeName

            End If

            Me.mrsMeisai(intMRow, "BUDUMIP").Value = .decBUDUMI_P
            Me.mrsMeisai(intMRow, "BUDUMIKIN").Value = .decBUDUMI_KIN
            '----- 20111021 -----
            .decSDKEI = fncRound(.decSDKIN * .decKOSU, 0, gintRound原価)
            .decSDKEIS = fncRound(.decSDKINS * .decKOSU, 0, gintRound原価)
            '--------------------
            If .decSDKIN = 0 Then
                .decBUDUMI_PKEI = 0
                .decBUDUMI_KEI = 0
            Else
                .decBUDUMI_PKEI = .decBUDUMI_PKIN * .decKOSU
                .decBUDUMI_KEI = .decBUDUMI_KIN * .decKOSU
            End If

            '----- 20110913 -----
            If .intTAXKUBN = 1 Then
                .decDKINN = .decDKINS
                .decUKINN = .decUKINS
                .decSDKINN = .decSDKINS
            Else
                .decDKINN = .decDKIN
                .decUKINN = .decUKIN
                .decSDKINN = .decSDKIN
            End If
            '--------------------

            '----- 20111021 -----
            .decDKEI = fncRound(.decDKIN * .decKOSU, 0, gintRound原価)
            .decDKEIS = fncRound(.decDKINS * .decKOSU, 0, gintRound原価)
            .decUKEI = fncRound(.decUKIN * .decKOSU, 0, gintRound売価)
            .decUKEIS = fncRound(.decUKINS * .decKOSU, 0, gintRound売価)

            .decDKEIN = fncRound(.decDKINN * .decKOSU, 0, gintRound原価)
            .decUKEIN = fncRound(.decUKINN * .decKOSU, 0, gintRound売価)
            .decSDKEIN = fncRound(.decSDKINN * .decKOSU, 0, gintRound原価)
            '--------------------

            Me.mrsMeisai(intMRow, "TEIKA").Value = .decTEIKA
            Me.mrsMeisai(intMRow, "KOSU").Value = .decKOSU
            ' The DKIN and DKEI columns show decSDKINN and decSDKEIN, not decDKIN.
            Me.mrsMeisai(intMRow, "DKIN").Value = .decSDKINN
            Me.mrsMeisai(intMRow, "DKEI").Value = .decSDKEIN
            Me.mrsMeisai(intMRow, "UKIN").Value = .decUKIN
            Me.mrsMeisai(intMRow, "UKEI").Value = .decUKEI
            Me.mrsMeisai(intMRow, "UKINS").Value = .decUKINS
            Me.mrsMeisai(intMRow, "KISETU").Value = .intKISETU
            Me.mrsMeisai(intMRow, "TAG").Value = .intLABELNO
            Me.mrsMeisai(intMRow, "MAISU").Value = .decTAGKOSU

            '20110830
            If .decUKINN <> 0 Then
                Me.mrsMeisai(intMRow, "KAKERITU").Value = .decSDKINN * 100 / .decUKINN
            End If
            SetForeColor(intMRow)

        End With

    End Sub

    ''' <summary>
    ''' TAG情報の取得
    ''' </summary>
    Private Function SetTagInfo(ByVal intIndex As Integer, ByVal bln発注伝票 As Boolean) As Boolean
        gobjTag.mdecKOSU = 0
        gobjTag.mintHDATE = 0

        If bln発注伝票 Then
            With gobjTag
                .mintKAISYA = gobjHACY.mudtKey.intKAISYA
                .mintS_DATE = gobjHACY.mudtKey.intS_DATE
                .mintTENPO = gobjHACY.mudtKey.intTENPO
                .mintDENPNO = 33
                .mintKUBN = 1
                .mintSIIRE = gobjHACY.mudtKey.intSIIRE
                .mintDENP = gobjHACY.mudtKey.intDENP
                ' In the order case, the SEQ part of the key repeats DENP, and the row number
                ' comes from intHGyo instead of intGYO.
                .mintSEQ = .mintDENP
                .mintGYO = gudtMeisai(intIndex).intHGyo
                .mintMGYO = 0
            End With
        Else
            With gobjTag
                .mintKAISYA = gobjSITZ.mudtKey.intKAISYA
                .mintS_DATE = gobjSITZ.mudtKey.intS_DATE
                .mintTENPO = gobjSITZ.mudtKey.intTENPO
                .mintDENPNO = 36
                .mintKUBN = 1
                .mintSIIRE = gobjSITZ.mudtKey.intSIIRE
                .mintDENP = gobjSITZ.mudtKey.intDENP
                .mintSEQ = gobjSITZ.mudtKey.intSEQ
                .mintGYO = gudtMeisai(intIndex).intGYO
                .mintMGYO = 0
            End With
        End If

        gudtMeisai(intIndex).intTAG_Flag = 0

        SetTagInfo = gobjTag.FncTAG_Get()
        If SetTagInfo Then
            gudtMeisai(intIndex).intLABELNO = gobjTag.mudtTAGTR(0).mintLABELNO
            gudtMeisai(intIndex).decTAGKOSU = gobjTag.mudtTAGTR(0).mdecKOSU
            gudtMeisai(intIndex).intCM1 = gobjTag.mudtTAGTR(0).mintCM1
            gudtMeisai(intIndex).intCM2 = gobjTag.mudtTAGTR(0).mintCM2
            gudtMeisai(intIndex).decTAGTEIKA = gobjTag.mudtTAGTR(0).mdecTEIKA

            ' decTEIKA is overwritten with the tag's price here; subDisp_MrsGrid may overwrite it
            ' again from the product master.
            gudtMeisai(intIndex).decTEIKA = gobjTag.mudtTAGTR(0).mdecTEIKA

            ' A positive HDATE on the tag zeroes the tag quantity just copied.
            If gobjTag.mudtTAGTR(0).mintHDATE > 0 Then
                gudtMeisai(intIndex).decTAGKOSU = 0
            End If
            ' Concatenating with "" turns a Nothing memo into an empty string.
            gudtMeisai(intIndex).strMEMO1_TAG = "" & gobjTag.mudtTAGTR(0).mstrMEMO1
            gudtMeisai(intIndex).strMEMO2_TAG = "" & gobjTag.mudtTAGTR(0).mstrMEMO2
        End If

    End Function


    ''' <summary>
    ''' Fills the grid from gudtMeisai(1 … intReadMax) after a read. It uses the stored totals and N
    ''' fields as they are, without recomputing them. The extra row added by RowCount = intReadMax +
    ''' 1 stays blank.
    ''' </summary>
    Private Sub subDisp_MrsGrid(ByVal intReadMax As Integer, ByVal bln発注伝票 As Boolean)
        Dim i As Integer
        Dim j As Integer
        Dim strName As String = ""

        ' Reset here and raised only in the non-order branch below, so it stays 0 for order slips.
        mintMaxGyo = 0

        '画面行設定
        Me.mrsMeisai.RowCount = intReadMax + 1
        For i = 1 To intReadMax
            j = i - 1
            With gudtMeisai(i)
                '行No.セット 
                .intLine = i

                Me.mrsMeisai(j, "JAN").Value = .lngJAN
                Me.mrsMeisai(j, "HINBAN").Value = .strHINBAN
                Me.mrsMeisai(j, "MAKER").Value = .intMAKER
                Me.mrsMeisai(j, "BUMON").Value = .intBUMON

                '----- 20130408 商品マスタ参照処理を追加 -----
                .strNAME = ""

                If .lngJAN > 0 Then                                 'JAN有り

                    ' The Boolean result is not used. Product master data read next takes
                    ' precedence for decTEIKA and decTAGTEIKA.
                    SetTagInfo(i, bln発注伝票)


                    gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = fncCheck_CInt(Me.txtTenpo.Text)
                    gobjSYOHN.mudtSYOHN(0).mlngCD = .lngJAN
                    ' And evaluates both sides. This is harmless here because element 0 was
                    ' allocated just above.
                    If gobjSYOHN.fnc商品_get() And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                        .strNAME = gobjSYOHN.mudtSYOHN(0).mstrNM
                        .decTEIKA = gobjSYOHN.mudtSYOHN(0).mdecTEIKA
                        .decTAGTEIKA = gobjSYOHN.mudtSYOHN(0).mdecTEIKA
                        .intBUDUMI_FLG = gobjSYOHN.mudtSYOHN(0).mintBUDUMI_FLG
                    End If

                    ' Set for every row that has a JAN, whether or not the product was found.
                    .intJAN_Flag = 1               '不一致１
                    EnableMRow(j, False)
                End If

                Me.mrsMeisai(j, "JAN_NM").Value = .strNAME
                '----------------------------------------

                If gblnColorNameType Then
                    Me.mrsMeisai(j, "COLOR").Value = .strCOLONAME
                Else
                    ' Unlike subDisp_MeisaiArray, the looked-up color and size names are shown but
                    ' not stored back into the record.
                    strName = fncGetNM_MyTable(gdtbColor, .intCOLONO)
                    Me.mrsMeisai(j, "COLOR").Value = .intCOLONO.ToString.PadLeft(4) & " : " & strName
                End If

                ' A single space is treated as no size name.
                If .strSIZENAME = " " Then
                    .strSIZENAME = ""
                End If
                If gblnSizeNameType Then
                    Me.mrsMeisai(j, "SIZE").Value = .strSIZENAME
                Else
                    strName = fncGetNM_MyTable(gdtbSIZE, .intSIZENO)
                    Me.mrsMeisai(j, "SIZE").Value = .intSIZENO.ToString.PadLeft(4) & " : " & strName
                End If


                Me.mrsMeisai(j, "BUDUMIP").Value = .decBUDUMI_P
                Me.mrsMeisai(j, "BUDUMIKIN").Value = .decBUDUMI_KIN

                Me.mrsMeisai(j, "TEIKA").Value = .decTEIKA
                Me.mrsMeisai(j, "KOSU").Value = .decKOSU
                Me.mrsMeisai(j, "DKIN").Value = .decSDKINN
                Me.mrsMeisai(j, "DKEI").Value = .decSDKEIN
                Me.mrsMeisai(j, "UKIN").Value = .decUKIN
                Me.mrsMeisai(j, "UKEI").Value = .decUKEI
                Me.mrsMeisai(j, "UKINS").Value = .decUKINS
                Me.mrsMeisai(j, "KISETU").Value = .intKISETU
                Me.mrsMeisai(j, "TAG").Value = .intLABELNO
                Me.mrsMeisai(j, "MAISU").Value = .decTAGKOSU
                Me.mrsMeisai(j, "chkDelete").Value = .intchkDelete

                '20110830
                If .decUKINN <> 0 Then
                    Me.mrsMeisai(j, "KAKERITU").Value = .decSDKINN * 100 / .decUKINN
                End If

                ' The tooltip lists CM1 and CM2 names on separate lines. When only CM2 is set, the
                ' text begins with a line break.
                strName = ""
                If .intCM1 > 0 Then
                    strName = "CM1:" & fncGetNM_MyTable(gdtbCM, .intCM1)
                End If
                If .intCM2 > 0 Then
                    strName = strName & vbCrLf & "CM2:" & fncGetNM_MyTable(gdtbCM, .intCM2)
                End If
                Me.mrsMeisai(j, "CM").ToolTipText = strName

                ' The orange fill is applied before SetForeColor, and the order-branch gray fill
                ' comes after both.
                If .intERR = 99999999 Then ChageRowColor(j, Color.Orange)

                SetForeColor(j)

                If bln発注伝票 Then
                    ' mudtM is indexed by the same i as gudtMeisai, so the order lines must be in
                    ' the same order. Closed lines become unselectable and are grayed.
                    If gobjHACY.mudtM(i).intSIENDDATE > 0 Then
                        Me.mrsMeisai.Rows(j).Selectable = False
                        ChageRowColor(j, Color.Gainsboro)
                    End If
                Else
                    ' Records the values as read, before any editing, in gudtIniValue and the _Old
                    ' fields.
                    gudtIniValue(i).decNowSIIRE = .decKOSU

                    .lngJan_Old = .lngJAN
                    .decZKOSU_Old = gudtMeisai(i).decKOSU
                    .decZDKEI_Old = gudtMeisai(i).decDKEI
                    .decZUKEI_Old = gudtMeisai(i).decUKEI

                    ' The highest GYO read, so added lines are numbered after it.
                    If mintMaxGyo < .intGYO Then
                        mintMaxGyo = .intGYO
                    End If

                End If

            End With
        Next i

        ' Runs after all rows are filled; mstrNextFocus is cleared so no pending focus target
        ' remains.
        Me.txtUnsou.Enabled = True
        mstrNextFocus = ""
    End Sub

#End Region

End Class
