' Validates a product code typed on a detail row, loads and displays a purchase slip, and opens
' the slip-search dialog. All of it works on the row array gudtMeisai, indexed by grid row + 1,
' and on the shared product, department and slip objects. fncCell_JAN checks the product and
' department records, settles the purchase tax class, then copies the product into the row through
' subSet_MeisaiArray. For a slip, fnc検索_FrmDENP_GET fills the screen and gobjSITZ.mudtKey from the
' dialog. fncGet_1仕入伝票 then requires exactly one matching slip before reading the SEQ and then the
' data, and sub表示_1仕入伝票 copies gobjSITZ.mudtM into the rows and locks the header.
Imports Oracle.DataAccess.Client

Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form

    '** 既読込チェック用 伝票番号

#Region " マルチロウ入力項目設定 "

    ''' <summary>
    ''' Returns "" when the product code is accepted, or the error message to show. Grid row intMRow
    ''' maps to gudtMeisai(intMRow + 1), so row 0 fills element 1. intJAN_Flag is set to 2 before
    ''' any check, so every rejection leaves the row at 2. Only the success path, through
    ''' subSet_MeisaiArray, sets it back to 1.
    ''' </summary>
    Private Function fncCell_JAN(ByVal intMRow As Integer, ByVal lngJAN As Long) As String
        Dim intTENPO As Integer
        Dim intTaxKeisan As Integer
        Dim strERR As String

        fncCell_JAN = ""

        '' 店舗
        intTENPO = fncCheck_CInt(txtTenpo.Text)

        '----------------------------------------------------------------
        ' 商品マスタより該当データを取得する。
        '----------------------------------------------------------------
        gudtMeisai(intMRow + 1).intJAN_Flag = 2      '' DISABLE
        ' The lookup takes its key from element 0, so the array is cut to one element and keyed by
        ' company, store and code before the read.
        ReDim gobjSYOHN.mudtSYOHN(0)
        With gobjSYOHN.mudtSYOHN(0)
            .mintKAISYA = gintIni会社
            .mintTENPO = intTENPO
            .mlngCD = lngJAN
        End With
        '' 商品マスタを読込み
        If gobjSYOHN.fnc商品_get = True Then
            ' A product with a nonzero DELDATE is rejected with the same message as one that is
            ' missing.
            If gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
            Else
                Return gstrMsg商品未登録
            End If
        Else
            Return gstrMsg商品未登録
        End If

        '' 仕入先の判定を行う。
        If (gobjSYOHN.mudtSYOHN(0).mintSIIRE <> fncCheck_CInt(txtSiire.Text) AndAlso Not mblnChk_Cancel) And gblnDiffSiire Then
            ' Asked only when the product's supplier differs from the screen's, the cancel flag is
            ' off and gblnDiffSiire is True. No, the default button, rejects the code; Yes goes on
            ' to the next checks.
            If DialogResult.No = MessageBox.Show(gstrMsg仕入先不一致, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                Return gstrMsg仕入先不一致
            End If
        End If

        '' 委託区分の判定を行う。
        If chkItaku.Checked AndAlso gobjSYOHN.mudtSYOHN(0).mintITAK = 0 Then
            ' The consignment checkbox must agree with the product's ITAK. Checked with 0 is
            ' rejected, and unchecked with 1 is rejected; any other value passes both tests.
            Return "委託商品ではありません。 登録出来ません。"
        ElseIf Not chkItaku.Checked AndAlso gobjSYOHN.mudtSYOHN(0).mintITAK = 1 Then
            Return "委託商品です。 登録出来ません。"
        End If

        '' 商管理区分の判定を行う。      '' ADD 2019/10/22
        If gobjSYOHN.mudtSYOHN(0).mintSETKUB = 1 Then
            ' Only products whose SETKUB is 1 go through fncCheck_Bara, and a non-empty result is
            ' returned as the error.
            strERR = fncCheck_Bara(intTENPO, lngJAN)
            If strERR <> "" Then
                Return strERR
            End If
        End If

        '' 部門マスタより該当データを取得する。
        ReDim gobjBumon.mudtBUMON(0)
        ' The department is keyed by company and by the department code of the product just read.
        gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
        gobjBumon.mudtBUMON(0).mintCD = gobjSYOHN.mudtSYOHN(0).mintBUMON

        If gobjBumon.fnc部門_get = False Then
            Return gstrMsg部門未登録
        Else
            '------------------------------------------------------
            '' 入力パラメータより 仕入時の課税区分を求める
            '' 仕入時の課税区分， 0:非課税 1:課税 2:不課税 3:不適用 9:部門項目 
            '------------------------------------------------------
            If gobjSYOHN.mudtSYOHN(0).mintSIRTAX = 9 Then
                ''部門マスタより取得
                intTaxKeisan = gobjBumon.mudtBUMON(0).mintSIRTAX
            Else
                ''商品マスタより取得
                intTaxKeisan = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
            End If

            '固定税率が設定されているとき
            If lblSOUGAKU.Text.Trim <> "" And intTaxKeisan <> 2 Then intTaxKeisan = 1

            ' Resolution example: the product's SIRTAX is 9 and the department's is 3. That gives
            ' 3, which ends here as invalid unless lblSOUGAKU is non-blank, since then it is
            ' forced to 1. A value of 2 is never forced. Only 0, 1 and 2 survive.
            Select Case intTaxKeisan
                Case 0
                Case 1, 2
                Case Else
                    Return gstrMsg税区分不正
            End Select
            ' The resolved class is written back into the product record, so subSet_MeisaiArray
            ' copies it into both intTAXKUBN and intSIRTAX.
            gobjSYOHN.mudtSYOHN(0).mintSIRTAX = intTaxKeisan

            ''Sheet Display
            subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

            ' Called only after the row array has been filled from the product.
            EnableMRow(intMRow, False)

            fncCell_JAN = ""
        End If

    End Function

    ''' <summary>
    ''' Copies one product record into gudtMeisai(intMRow + 1). Most fields come from the product.
    ''' Tanto comes from the screen and the order method from a global. The KKEI totals are copied
    ''' from the row's own DKEI totals, and PKEIN is cleared.
    ''' </summary>
    Private Sub subSet_MeisaiArray(ByVal intMRow As Integer, ByVal udtSYOHN As clsSYOHN.mclsSYOHN.Data)
        With gudtMeisai(intMRow + 1)
            .intLine = intMRow + 1    '' 行
            .intMKUBN = udtSYOHN.mintSETKUB        '' 商品マスタの商区分設定
            .intBGYO = 0             '' 分岐行の有無
            .lngTANTO = fncCheck_CInt(txtTanto.Text)    '' 担当者
            .intMAKER = udtSYOHN.mintMAKER         '' メーカー コード
            .intBUMON = udtSYOHN.mintBUMON        '' 部門 コード
            .lngJAN = udtSYOHN.mlngCD        '' JANコード
            ' Sale and all-row-update flags are reset only for rows whose intGYO is 0; other rows
            ' keep their values.
            If .intGYO = 0 Then
                .intTOKUBAI = 0                '' 特売 F
                .intZKOSIN = 0             '' 全行更新 F
            End If
            .intHAHOU = gint発注方法               '' 発注方法
            .intITAK = udtSYOHN.mintITAK            '' 委託 F
            .intTAXKUBN = udtSYOHN.mintSIRTAX            '' 課稅區分
            .decDKIN = udtSYOHN.mdecDKIN            '' D 金額
            .decDKINS = udtSYOHN.mdecDKINS           '' D 金額(税込)    '' 2006/10/02
            .decUKIN = udtSYOHN.mdecUKIN            '' U 金額
            .decUKINS = udtSYOHN.mdecUKINS           '' U 金額(税込)    '' 2006/10/02
            .strHINBAN = udtSYOHN.mstrHINBAN            '' 商品品番
            .intCOLONO = udtSYOHN.mintCOLONO            '' カラー
            .intSIZENO = udtSYOHN.mintSIZENO           '' サイズ
            .intKISETU = udtSYOHN.mintKISETU           '' 季節 ''110815
            '' 個別最終計
            .decKKEI = .decDKEI
            .decKKEIS = .decDKEIS
            .decKKEIN = .decDKEIN
            .decPKEIN = 0               '' 未消化金額
            .intKIKAKCD1 = udtSYOHN.mintKIKAKCD1      '' 規格コード１
            .intKIKAKCD2 = udtSYOHN.mintKIKAKCD2
            .intKIKAKCD3 = udtSYOHN.mintKIKAKCD3
            .intKIKAKCD4 = udtSYOHN.mintKIKAKCD4
            .intKIKAKCD5 = udtSYOHN.mintKIKAKCD5
            .intKIKAKCD6 = udtSYOHN.mintKIKAKCD6
            .intHINKUBN1 = udtSYOHN.mintHINKUBN1      '' 商品群コード（中分類）
            .intHINKUBN2 = udtSYOHN.mintHINKUBN2      '' 商品群コード（大分類）
            .intGENKA = udtSYOHN.mintGENKA         '' 原価算入比率(区分)
            .intPRES = udtSYOHN.mintPRES          '' 価格作成フラグ
            .intMGyo = 0               '' 見出し行フラグ
            ' Setting 1 here replaces the 2 that fncCell_JAN set before its checks.
            .intJAN_Flag = 1              '' JANコード入力フラグ（1:JANコード入力、2:品番入力で単独検索）
            .strNAME = udtSYOHN.mstrNM              '' 商品マスタより 画面表示用名称
            .strCOLONAME = udtSYOHN.mstrCOLOR           '' 商品マスタより 画面表示用 カラー名称
            .strSIZENAME = udtSYOHN.mstrSSIZE           '' 商品マスタより 画面表示用 サイズ名称
            .strKISETUNM = fncGetNM_MyTable(gdtb季節, udtSYOHN.mintKISETU) '' 商品マスタの季節より 画面表示用 季節名称
            .intSIRTAX = udtSYOHN.mintSIRTAX           ' 仕入課税区分     '' ADD 2014/05/12
            ' The tag list price and the list price both take the product's TEIKA unchanged.
            .decTAGTEIKA = udtSYOHN.mdecTEIKA        '' 旧見切不要なので、内部で価格ランク去せずにそのまま設定する
            .decTEIKA = udtSYOHN.mdecTEIKA        '' 旧見切不要なので、内部で価格ランク去せずにそのまま設定する

            ' The yield rate and cost are each stored twice: once as the working value and once as
            ' the screen item (the fields ending in 1).
            .decBUDUMI_P = udtSYOHN.mdecBUDUMI_P        ' 歩留率
            .decBUDUMI_P1 = udtSYOHN.mdecBUDUMI_P        ' 歩留率(画面項目)
            .decBUDUMI_PKIN = udtSYOHN.mdecBUDUMI_PKIN   ' 歩留後原価単価
            .decBUDUMI_KIN = udtSYOHN.mdecBUDUMI_KIN    ' 歩留前原価単価
            .decBUDUMI_KIN1 = udtSYOHN.mdecBUDUMI_KIN    ' 歩留前原価単価(画面項目)
            .intBUDUMI_FLG = udtSYOHN.mintBUDUMI_FLG    ' 歩留まりフラグ

            ''"2017/05/12" 旧SDKIN SDKINSの歩留原価処理をなくして(SDKINは入力できない)そのまま取得する
            .decSDKIN = udtSYOHN.mdecSDKIN   ' 歩留前原価単価 追加
            .decSDKINS = udtSYOHN.mdecSDKINS  ' 歩留前原価単価(税込) 追加
        End With

    End Sub

    ''商品検索SQL文発行
    Private Function MakeSQLJanList(ByVal strHinban As String, ByVal intMaker As Integer) As String
        ' Builds the product query for one part number and maker, limited to the screen's supplier
        ' and to undeleted products of the company. NVL turns null prices into 0 and null colour
        ' or size into a space. Rows come back cheapest DKIN first.
        Dim strSQL As String

        strSQL = " select "
        strSQL += "   NVL(A.CD      ,0  ) as JAN   "
        strSQL += "  ,NVL(A.DKIN    ,0  ) as DKIN  "
        strSQL += "  ,NVL(A.UKIN    ,0  ) as UKIN  "
        strSQL += "  ,NVL(A.TEIKA   ,0  ) as TEIKA "
        strSQL += "  ,NVL(A.COLOR   ,' ') as COLOR "
        strSQL += "  ,NVL(A.SSIZE   ,' ') as SSIZE "
        strSQL += "  ,NVL(A.ESDATE  ,0  ) as ESDATE"
        strSQL += " from SYOHN A "
        strSQL += " where "
        strSQL += "       A.KAISYA  = " & gintIni会社
        strSQL += "   and A.DELDATE = 0 "
        ' When gintSyohnTenpoLock is 0 the screen's store is used; any other value searches store
        ' 0.
        If gintSyohnTenpoLock = 0 Then
            strSQL += "   and A.TENPO   = " & fncCheck_CInt(txtTenpo.Text).ToString()
        Else
            strSQL += "   and A.TENPO   = 0"
        End If
        ' Single quotes in the part number are doubled so the literal stays inside its quotes.
        strSQL += "   and A.HINBAN = '" & Replace(strHinban, "'", "''") & "'"
        strSQL += "   and A.MAKER = " & intMaker.ToString()
        strSQL += "   and A.SIIRE = " & fncCheck_CInt(txtSiire.Text).ToString()
        strSQL += " order by DKIN"

        Return strSQL
    End Function

    '' 過去品番チェック：同じ情報のデータがあるか検索する
    Public Function CheckHinban(ByVal strHinban As String, ByVal intMRow As Integer) As Integer

        ' Looks for an earlier product with the same part number, the row's maker and the screen's
        ' supplier and store rule. Returns 1 when found, 0 when not, and -1 after logging the SQL
        ' on any exception. The row's intMAKER must already be set.
        Dim cmdDB As New OracleCommand
        Dim drSYOHN As OracleDataReader = Nothing
        Dim strSQL As String = ""
        Dim intRet As Integer = 0

        strSQL = " select "
        strSQL += "   NVL(A.CD      ,0  ) as JAN   "
        strSQL += "  ,NVL(A.NM      ,' ') as NM    "
        strSQL += "  ,NVL(A.BUMON   ,0  ) as BUMON "
        strSQL += "  ,NVL(A.SIRTAX  ,0  ) as SIRTAX"
        strSQL += "  ,NVL(A.DKIN    ,0  ) as DKIN  "
        strSQL += "  ,NVL(A.DKINS   ,0  ) as DKINS "
        strSQL += "  ,NVL(A.UKIN    ,0  ) as UKIN  "
        strSQL += "  ,NVL(A.UKINS   ,0  ) as UKINS "
        strSQL += "  ,NVL(A.TEIKA   ,0  ) as TEIKA "
        strSQL += " from SYOHN A "
        strSQL += " where "
        strSQL += "       A.KAISYA  = " & gintIni会社
        strSQL += "   and A.DELDATE = 0 "
        If gintSyohnTenpoLock = 0 Then
            strSQL += "   and A.TENPO   = " & fncCheck_CInt(txtTenpo.Text).ToString()
        Else
            strSQL += "   and A.TENPO   = 0"
        End If
        strSQL += "   and A.HINBAN = '" & Replace(strHinban, "'", "''") & "'"
        strSQL += "   and A.MAKER = " & gudtMeisai(intMRow + 1).intMAKER.ToString()
        strSQL += "   and A.SIIRE = " & fncCheck_CInt(txtSiire.Text).ToString()
        ' Newest SETDATE first, so the single Read below takes the most recently set product.
        strSQL += "   order by SETDATE desc"

        Try
            With cmdDB
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With

            drSYOHN = cmdDB.ExecuteReader()

            If drSYOHN.Read() Then
                intRet = 1
                ' Name, department and tax class are always copied. The five price fields are
                ' skipped when the flag tested just below is True.
                gudtMeisai(intMRow + 1).intBUMON = CInt(drSYOHN("BUMON"))
                gudtMeisai(intMRow + 1).intTAXKUBN = CInt(drSYOHN("SIRTAX"))
                gudtMeisai(intMRow + 1).strNAME = drSYOHN("NM").ToString()
                '開成商事の時、原単価系は更新しない
                If gbln開成商事 Then
                Else
                    gudtMeisai(intMRow + 1).decDKIN = CDec(drSYOHN("DKIN"))
                    gudtMeisai(intMRow + 1).decDKINS = CDec(drSYOHN("DKINS"))
                    gudtMeisai(intMRow + 1).decUKIN = CDec(drSYOHN("UKIN"))
                    gudtMeisai(intMRow + 1).decUKINS = CDec(drSYOHN("UKINS"))
                    gudtMeisai(intMRow + 1).decTEIKA = CDec(drSYOHN("TEIKA"))
                End If
            End If
        Catch ex As Exception
            ' The failure is logged with the SQL text, and the caller sees -1.
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            intRet = -1
        Finally
            ' The reader is closed and the command disposed on every path. The shared connection
            ' gobjCommDB.mcnnMate stays open.
            If drSYOHN IsNot Nothing AndAlso Not drSYOHN.IsClosed Then
                drSYOHN.Close()
            End If
            cmdDB.Dispose()
        End Try

        Return intRet

    End Function

#End Region

#Region " マルチロウ データベース処理 "

    ''' <summary>
    ''' 特殊文字が入力されていたらエラーとする
    ''' </summary>
    ''' <returns>エラー行　0ならエラーなし</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function CheckErrChar() As Integer
        ' Returns the first row number whose part number, name, colour or size contains a comma or
        ' a single quote, after showing a warning. Returns 0 when no row does. As it scans, it
        ' replaces Nothing in those four fields with "".
        Dim i As Integer = 0
        Dim strMsg As String = ""
        Dim sErrChar() As Char = {","c, "'"c}

        ' With RowCount 4, j runs 1 to 3; the last grid row is not checked.
        For i = 0 To mrsMeisai.RowCount - 2 '' D行余分は無視する

            Dim j As Integer = i + 1
            ' Normalising Nothing to "" here lets later string handling of these fields skip null
            ' tests.
            If gudtMeisai(j).strHINBAN Is Nothing Then
                gudtMeisai(j).strHINBAN = ""
            Else
                If gudtMeisai(j).strHINBAN.IndexOfAny(sErrChar) > -1 Then
                    strMsg = j.ToString & "行目の［ 品番 ］に使用出来ない文字（ , や ' ）が含まれています。　処理を中止します。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return j

                End If
            End If


            If gudtMeisai(j).strNAME Is Nothing Then
                gudtMeisai(j).strNAME = ""
            Else
                If gudtMeisai(j).strNAME.IndexOfAny(sErrChar) > -1 Then
                    strMsg = j.ToString & "行目の［ 商品名称 ］に使用出来ない文字（ , や ' ）が含まれています。　処理を中止します。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return j

                End If
            End If

            If gudtMeisai(j).strCOLONAME Is Nothing Then
                gudtMeisai(j).strCOLONAME = ""
            Else
                If gudtMeisai(j).strCOLONAME.IndexOfAny(sErrChar) > -1 Then
                    strMsg = j.ToString & "行目の［ カラー ］に使用出来ない文字（ , や ' ）が含まれています。　処理を中止します。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return j

                End If
            End If

            If gudtMeisai(j).strSIZENAME Is Nothing Then
                gudtMeisai(j).strSIZENAME = ""
            Else
                If gudtMeisai(j).strSIZENAME.IndexOfAny(sErrChar) > -1 Then
                    strMsg = j.ToString & "行目の［ サイズ ］に使用出来ない文字（ , や ' ）が含まれています。　処理を中止します。"
                    MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return j

                End If
            End If

        Next i

        Return 0

    End Function

    ''' <summary>
    ''' 同一JANの取得（ＪＡＮが入ってるレコードを更新するため）
    ''' </summary>
    ''' <param name="intCneckIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function fncGetSameJanFromMrs(ByVal intCneckIndex As Integer) As Long
        ' Searches rows 1 to intCneckIndex - 1 for the first undeleted row with the same maker,
        ' part number, colour and size, and returns its JAN. Returns -1 when none matches, which
        ' includes intCneckIndex 1, where the loop is empty.
        Dim blnColorChk As Boolean
        Dim blnSizeChk As Boolean
        Dim mdataChk As clsSITZ.ClsSITZ.Data_M
        Dim intStartIndex As Integer
        Dim intEndIndex As Integer
        Dim i As Integer

        mdataChk = gudtMeisai(intCneckIndex)

        intStartIndex = 1
        intEndIndex = intCneckIndex - 1
        For i = intStartIndex To intEndIndex

            With gudtMeisai(i)
                blnColorChk = False
                blnSizeChk = False
                ' gblnColorNameType and gblnSizeNameType choose whether colour and size are
                ' matched by name or by number.
                If gblnColorNameType = True Then
                    If .strCOLONAME = mdataChk.strCOLONAME Then blnColorChk = True
                Else
                    If .intCOLONO = mdataChk.intCOLONO Then blnColorChk = True
                End If
                If gblnSizeNameType = True Then
                    If .strSIZENAME = mdataChk.strSIZENAME Then blnSizeChk = True
                Else
                    If .intSIZENO = mdataChk.intSIZENO Then blnSizeChk = True
                End If

                If .intMAKER = mdataChk.intMAKER _
                   AndAlso .strHINBAN = mdataChk.strHINBAN _
                   AndAlso blnColorChk = True _
                   AndAlso blnSizeChk = True Then
                    '同じ7キーであった場合、削除されてるかチェックを追加する
                    If .intchkDelete = 0 Then

                        '「同一JAN取得方法2」ビルドオプション
                        If gintJan2Type = 2 Then
                            'モードがNG(2)のとき、部門と金額も揃っていればOKとする
                            '他と同値(JAN違い)でも行取り違えを防ぐため
                            If .intBUMON = mdataChk.intBUMON And
                               .decDKIN = mdataChk.decDKIN And
                               .decUKIN = mdataChk.decUKIN Then

                                Return .lngJAN
                            End If
                        Else
                            Return .lngJAN
                        End If
                    End If
                End If
            End With

        Next i

        Return (-1)

    End Function

#End Region

#Region " 一覧表示 "

    ''' <summary>
    ''' 伝票の件数(１件の場合はSEQ を取得)を確認する
    '''   ＲＥＡＤする
    '''   マルチロウへ反映  （行オブジェクトは自動的に作成される）
    ''' </summary>
    Private Function fncGet_1仕入伝票(ByVal blnFullKey As Boolean) As Boolean
        ' Returns True only when exactly one slip matches and both the SEQ read and the data read
        ' on gobjSITZ succeed. The data read runs only after the SEQ read succeeds.
        Dim intCount As Integer
        Dim strMsg As String = ""

        fncGet_1仕入伝票 = False

        ' A negative count, zero and more than one each produce their own message, and each ends
        ' the function with False.
        intCount = fncGetDenpCount(blnFullKey)   ''' UPD 2008/12/20

        If intCount < 0 Then strMsg = "伝票番号のチェック エラー。"

        If intCount = 0 Then strMsg = "この仕入伝票はありません。"

        If intCount > 1 Then strMsg = "この仕入伝票は複数あります。  F11 検索 で選択して下さい。"

        If strMsg <> "" Then
            strMsg = strMsg & vbCrLf & "     処理を中止します"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        Else
            ''仕入伝票SEQを取得する
            fncGet_1仕入伝票 = gobjSITZ.FncSITZ_SEQ_Get
            If fncGet_1仕入伝票 Then
                ''仕入伝票内容を取得する
                fncGet_1仕入伝票 = gobjSITZ.FncSITZ_DATA_Get
            End If
        End If
    End Function

#End Region


    ''' <summary>
    ''' Shows the slip held in gobjSITZ. The row arrays are sized to gintReadMax + 5, the rows are
    ''' copied in from element 0 and the header controls are filled. The lock checks, grid display,
    ''' totals and field locking follow, ending with mode-specific focus.
    ''' </summary>
    Private Sub sub表示_1仕入伝票()
        Dim strMsg As String = ""
        gintReadMax = gobjSITZ.mintM_Raed_Max

        '取得データ件数でシート・配列作成
        ReDim gudtMeisai(gintReadMax + 5)
        ReDim gudtIniValue(gintReadMax + 5)

        ' CopyTo needs gudtMeisai to be at least as long as mudtM; gudtIniValue is only sized
        ' here.
        gobjSITZ.mudtM.CopyTo(gudtMeisai, 0)

        With Me
            ' This reverses the code mapping in fnc検索_FrmDENP_GET. Code 11 gives index 2 and code
            ' 12 gives index 3; codes 1 and 2 give indexes 0 and 1.
            If 10 <= gobjSITZ.mudtKey.intKUBN Then
                .cboKUBUN.SelectedIndex = gobjSITZ.mudtKey.intKUBN - 9
            Else
                .cboKUBUN.SelectedIndex = gobjSITZ.mudtKey.intKUBN - 1
            End If

            .chkItaku.Checked = gobjSITZ.mudtT.intITAK <> 0
            .chkPrint.Checked = gobjSITZ.mudtT.intDENPR <> 0

            .txtBiko.Text = gobjSITZ.mudtT.strMEMO

            .txtSDate.Text = Format(gobjSITZ.mudtKey.intS_DATE, "0000/00/00")
            .txtDDate.Text = Format(gobjSITZ.mudtKey.intDDATE, "0000/00/00")

            ' The person in charge is taken from detail row 1.
            .txtTanto.Text = gudtMeisai(1).lngTANTO.ToString
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gudtMeisai(1).lngTANTO)

            .txtSiire.Text = gobjSITZ.mudtKey.intSIIRE.ToString
            '' 仕入先未登録なら、エラー表示（仕入先未登録でも入力可）
            If fncGetSiireInfo(gobjSITZ.mudtKey.intSIIRE) = False Then
                .lblSiireNM.Text = "未登録"
                .lblSiireNM.BackColor = Color.Red
            End If

            .txtTenpo.Text = gobjSITZ.mudtKey.intTENPO.ToString
            .lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gobjSITZ.mudtKey.intTENPO)
        End With

        ''退避
        mintReadDenp = gobjSITZ.mudtKey.intDENP

        ''仕入＜削除、以外の場合
        If CheckLockSDate() Then Return   '' 画面表示項目のロックチェック
        If CheckLockDDate() Then Return   '' 画面表示項目のロックチェック

        subDisp_MrsGrid(gintReadMax, False)   ''２行目以降は ｸﾘｱしない

        '' 合計項目の計算、表示
        sub表示_合計項目(gobjSITZ.mudtT)

        subTotal_Mrs(False)

        With Me
            ' Once a slip is shown, division, store, supplier, processing date and consignment can
            ' no longer be edited.
            .cboKUBUN.Enabled = False
            .txtTenpo.Enabled = False
            .cboTenpo.Enabled = False
            .txtSiire.Enabled = False
            .cboSiire.Enabled = False
            .txtSDate.Enabled = False
            .chkItaku.Enabled = False

            ' The slip number box is disabled here only when gintTabOrder is 1; in delete mode it
            ' is disabled regardless.
            If gintTabOrder = 1 Then
                .txtDenp.Enabled = False
            End If
        End With

        '処理区分毎の登録スタイル
        Call sub処理区分Fkey設定(genmMode)

        Me.lblTDkei.ForeColor = Color.Black
        Me.lblTDkei.Refresh()


        ' Change mode moves focus to the grid. Delete mode also locks the slip date, shows the F12
        ' prompt and focuses the execute key.
        If genmMode = 処理Mode.変更 Then
            mrsMeisai.Focus()
        ElseIf genmMode = 処理Mode.削除 Then
            With Me
                '' ｸﾘｱのみｶﾞ可能な項目に制限 ''ADD 2018/08/22
                .txtDDate.Enabled = False
                .txtDenp.Enabled = False

                .CntFP.mcntFPstrMsg = " F12実行で、この伝票を削除します。"
                .CntFP.cntsubFP_Disp(5)
                .CntFP.cntsubFP_Focus(F実行)
            End With
        End If

    End Sub

#Region " 検索起動処理　FrmDENP_GET "

    ''' <summary>
    ''' Opens the slip-search dialog for one slip. It returns True only when the dialog reports a
    ''' selection and the division passes this mode's rule. New mode accepts only division 1 and
    ''' fills store, supplier, the source slip number and intS_DATE. Other modes reject divisions 3
    ''' and 4 and fill the screen fields and the whole gobjSITZ key, including SEQ.
    ''' </summary>
    Private Function fnc検索_FrmDENP_GET(ByVal enmMode As 処理Mode, ByRef intS_DATE As Integer) As Boolean
        Dim strMsg As String
        Dim intKUBN As Integer

        fnc検索_FrmDENP_GET = False
        '区分(名称でなくコード)
        intKUBN = cboKUBUN.SelectedIndex + 1
        ' The combo index maps to a division code by adding 1, then 8 more when the result is
        ' above 2. Index 2 gives 3 and then 11.
        If 2 < intKUBN Then intKUBN += 8

        With mobjDENP_Get
            .mcnnMate = gobjCommDB.mcnnMate         'データベース接続
            .gintInMode = 1                         '単一検索

            ' The slip number setting is always filled, with one value for new mode and another
            ' for every other mode.
            .gintInDenpNo = IIf(enmMode = 処理Mode.新規, 33, 37)    'MODIFY 2018/01/22 伝票NOを必ずセットする

            .gintInIKaisya = gintIni会社                '会社
            .gintIn区分 = intKUBN                       '区分
            .gintIn処理日付 = 0                         '処理日付
            .gintIn伝票日付 = 0                         '伝票日付 
            .gintIn店舗 = fncCheck_CInt(txtTenpo.Text)  '店舗
            .glngIn担当者 = 0                           '担当者
            .gintIn伝票番号 = 0                         '伝票番号
            .gintIn仕入先 = fncCheck_CInt(txtSiire.Text) '仕入先
        End With

        'FrmDENP_GETﾌｫｰﾑの起動
        mobjDENP_Get.ShowDialog()
        ' Repaints the form after the modal dialog closes.
        Me.Refresh()
        'フォームのリターン値、判定
        If mobjDENP_Get.gblnOutFlag Then
            With mobjDENP_Get
                If enmMode = 処理Mode.新規 Then
                    '発注伝票チェック
                    If .gintOut区分 <> 1 Then
                        strMsg = "発注伝票からの処理は 仕入(区分01）のみです。" & vbCrLf &
                              "この発注伝票は処理対象外です。"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Function
                    End If
                    '元伝票情報セット
                    txtTenpo.Text = .gintOut店舗.ToString
                    txtSiire.Text = .gintOut仕入先.ToString
                    txtH_Denp.Text = .gintOut伝票番号.ToString
                    intS_DATE = .gintOut処理日付
                Else
                    '仕入伝票チェック
                    If .gintOut区分 = 3 Or .gintOut区分 = 4 Then
                        strMsg = "値引（区分03）及び 売変（区分04）の伝票は参照出来ません。" & vbCrLf &
                        "アプリケーション (MT0312) をご使用下さい。"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Function
                    End If

                    txtTenpo.Text = .gintOut店舗.ToString
                    txtSiire.Text = .gintOut仕入先.ToString
                    txtDenp.Text = .gintOut伝票番号.ToString
                    txtSDate.Text = Format(.gintOut処理日付, "0000/00/00")
                    txtDDate.Text = Format(.gintOut伝票日付, "0000/00/00")

                    gobjSITZ.mintKaisya = gintIni会社
                    gobjSITZ.mudtKey.intKAISYA = gintIni会社
                    gobjSITZ.mudtKey.intS_DATE = .gintOut処理日付
                    gobjSITZ.mudtKey.intTENPO = .gintOut店舗
                    gobjSITZ.mudtKey.intKUBN = .gintOut区分
                    gobjSITZ.mudtKey.intSIIRE = .gintOut仕入先
                    gobjSITZ.mudtKey.intDDATE = .gintOut伝票日付
                    gobjSITZ.mudtKey.intDENP = .gintOut伝票番号
                    gobjSITZ.mudtKey.intSEQ = .gintOut連番
                End If
            End With
            fnc検索_FrmDENP_GET = True
        End If


    End Function
#End Region

End Class
