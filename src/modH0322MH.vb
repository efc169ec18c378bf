''' <summary>
''' Holds the shared state of a purchase-slip program and the routines that fill and use it.
''' fncStartMain copies the XML start-up settings into the gstrIni and gintIni fields. fncInitDB
''' then opens the Oracle connection, hands that connection and gobjCommDB to every helper object,
''' and loads flags from the system master and from sub-numbers of main key 999 in the other-name
''' master. The remaining functions read those flags to expand set items into component lines, build
''' and print slip lists, and issue or look up product codes. gobjCommDB must be assigned before
''' fncStartMain, and fncStartMain must run before fncInitDB, because the queries here key on
''' gintIni会社.
''' </summary>
Module modH0322MH

#Region "動的配列"
    ''' <summary>
    ''' Each field in this group is copied from gobjCommDB.Xml初期設定 by fncStartMain and keeps its
    ''' default (0, empty or False) until that call succeeds.
    ''' </summary>
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni週開始曜日 As Integer
    Public gintIni合計検証 As Integer
    Public gintIni複数実行 As Integer
    Public gintIni履歴実行 As Integer
    Public gintIniMATE As Integer
    Public gintIni発仕分配 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gintIni下代表示 As Integer

    ''' <summary>
    ''' Set by fncStartMain to the executable's start-up folder and passed to gobjCommDB as mstrPATH
    ''' before the common start-up runs.
    ''' </summary>
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Date and time read once through pfcGetSysdate in fncInitDB; the stamps written by
    ''' fncUpDate_SS_ES_DATE read gobjCommDB's own fields instead of these.
    ''' </summary>
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    ''' <summary>
    ''' Slip detail lines, per-line master values and the slip totals record, shared module-wide;
    ''' subClearT zeroes a record of the same Data_T type.
    ''' </summary>
    Public gudtMeisai() As clsSITZ.ClsSITZ.Data_M
    Public gudtIniValue() As MasterInfo
    Public gudtGoukei As clsSITZ.ClsSITZ.Data_T

    Public gintTAXKUBN As Integer   '仕入時消費税区分
    Public gintTAXCOMP As Integer   '税計算方法
    ''' <summary>
    ''' Taken from the system master's SIRLOCK in fncInitDB as a yyyymmdd integer; when it is
    ''' positive, it also yields gstrUnLockFrom and gstrUnLockTo.
    ''' </summary>
    Public gintLockDate As Integer  'ロック日付（上代）
    ''' <summary>
    ''' Text forms of the first and last days of the span that fncInitDB derives from gintLockDate;
    ''' they stay empty when SIRLOCK is 0 or less.
    ''' </summary>
    Public gstrUnLockFrom As String
    Public gstrUnLockTo As String
    Public gintReadMax As Integer


    ''' <summary>
    ''' gint端数処理 comes from the system master's HASU, while gint歩積み端数処理 is fixed at 0 by fncInitDB.
    ''' </summary>
    Public gint端数処理 As Integer
    Public gint歩積み端数処理 As Integer
    ''' <summary>
    ''' Program ID handed to gobjCommDB at start-up, written to the error logs and stored in the
    ''' PGMID column by fncUpDate_SS_ES_DATE.
    ''' </summary>
    Public gstrPGMID As String = "H0322MH"

    Public gint発注区分 As Integer      '発注区分
    Public gint発注方法 As Integer      '発注方法

#End Region

    '商品マスター可変長行数
    Public gintLastMGYO As Integer

    'JAN管理フラグ
    Public gintJan1Hedda As Integer                 '新ＪＡＮ先頭１複数用
    Public gintJan2Hedda As Integer                 '新ＪＡＮ先頭２複数用
    ''' <summary>
    ''' When True, fncGetSameJanFromSyohn matches COLOR by name and subSetColorSizeNM keeps the name
    ''' returned by the query. When False, matching uses COLONO and the printed name is looked up
    ''' from that number. gblnSizeNameType plays the same part for SSIZE and SIZENO.
    ''' </summary>
    Public gblnColorNameType As Boolean             'その他名称マスタ　No.49    色名をキーとする()
    Public gblnSizeNameType As Boolean              'その他名称マスタ　No.50    サイズ名をキーとする()

    ''' <summary>
    ''' One F colour and one B colour for each mode name, matching the gstr…処理 label strings below;
    ''' the フリー pair goes with the empty free-mode label.
    ''' </summary>
    Public gcolFフリー As Color = Color.Black
    Public gcolF新規 As Color = Color.Blue
    Public gcolF変更 As Color = Color.FromArgb(&HFF, &H82, &H0)
    Public gcolF削除 As Color = Color.FromArgb(&HFF, &H0, &H82)
    Public gcolF印字 As Color = Color.FromArgb(&H0, &H82, &HFF)

    Public gcolBフリー As Color = Color.FromArgb(&HEB, &HEB, &HEB)
    Public gcolB新規 As Color = Color.LightCyan
    Public gcolB変更 As Color = Color.FromArgb(&HFF, &HFF, &HBE)
    Public gcolB削除 As Color = Color.FromArgb(&HFF, &HBE, &HFF)
    Public gcolB印字 As Color = Color.FromArgb(&HBE, &HFF, &HFF)

    Public gstrフリー処理 As String = ""
    Public gstr新規処理 As String = "[ 新規処理 ]"
    Public gstr変更処理 As String = "[ 変更処理 ]"
    Public gstr削除処理 As String = "[ 削除処理 ]"
    Public gstr印字処理 As String = "[ 印字処理 ]"
    Public gstrIniプリンター As String = ""

    ''' <summary>
    ''' Created on the first fncPrint call with its two name columns declared up front, then kept
    ''' and reused by later calls.
    ''' </summary>
    Public gdtbPrint As DataTable = Nothing

#Region "クラス"
    ''' <summary>
    ''' Starts as Nothing, so the caller must assign it before fncStartMain sets its path and
    ''' program ID; fncInitDB later shares its connection with each helper below.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB = Nothing
    ''' <summary>
    ''' Helper objects created with the module; none of them has a connection until fncInitDB
    ''' assigns mcnnMate and the common DB object.
    ''' </summary>
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobjSYOHN As New clsSYOHN.mclsSYOHN
    Public gobjSiire As New clsSIIRE.mclsSIIRE
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjSETMF As New clsSETMF.mclsSETMF
    Public gobjTaxmf As New clsTAXMF.mclsTAXMF
    Public gobjSystem As New clsSYSTM.mclsSYSTM
    Public gobjMaker As New clsMAKER.mclsMAKER
    Public gobjSName As New clsSNAME.mclsSNAME
    Public gobjHinban As New clsHINBAN.mclsHINBAN
    Public gobjTag As New clsTAGTR.mclsTAGTR

    Public gobjSITZ As New clsSITZ.ClsSITZ
    Public gobjHACY As New clsHACY.ClsHACY

    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET
    Public gobjPassWord As New cls共通.mFrmPassWord
    Public gobj共通TAX As New cls共通.mclsTAX                       'TAX計算
    Public gobj共通BUDUMI As New cls共通.mcls歩積み                 '歩積み計算
    Public gobj共通JAN As New cls共通.mClsＪＡＮ管理                '追加ＪＡＮコード発番
    Public gobj共通4Out5in As New cls共通.mcls4Out5in

    Public mobjDENP_Get As New frmSK_DENP_GET.mFrmSK_DENP_GET
    Public gFrmSyohn_Get As New FrmMT2_SYOHN_GET.mFrmMT2_SYOHN_GET

#End Region
#Region "グリッド既存列編集"
    ''' <summary>
    ''' Filled from other-name sub 61 VALUE1 by fncInitDB; stays 0 when that row is missing.
    ''' </summary>
    Public gintPricePrint As Integer = 0
#End Region
    Public gblnFlgGuidMsg残す As Boolean = False             ' MyGuidance（ガイダンス）を描画後に残す場合 True

    ''' <summary>
    ''' gudt項目 is declared with upper bound C_MAX_項目, so it holds 13 entries, indexes 0 to 12.
    ''' </summary>
    Public Const C_MAX_項目 As Integer = 12          'メインコントロール
    Public Const C_MAX_SUB As Integer = 10           'メインの場合の副項目(同じコントロールの連番)
    Public Const C_MAX_Fkey As Integer = 24          'メインファンクションキーマックス数
    Public Const C_SIZE_INIT As Integer = 5



#Region "Ｆキー関連"

    ''' <summary>
    ''' Function-key numbers, all within the 24 keys of C_MAX_Fkey; key numbers not listed here have
    ''' no constant.
    ''' </summary>
    Public Const F終了 As Integer = 1
    Public Const F中止 As Integer = 3
    Public Const Fフリー As Integer = 5
    Public Const F新規 As Integer = 6
    Public Const F変更 As Integer = 7
    Public Const F削除 As Integer = 8
    Public Const F印刷 As Integer = 9
    Public Const F検索 As Integer = 11
    Public Const F実行 As Integer = 12
    Public Const F担当 As Integer = 13
    Public Const F印刷ｸﾘｱ As Integer = 15
    Public Const F設定 As Integer = 17
#End Region

    Public Const C_本部店舗 As Integer = 99999
    Public Const C_OFSET_PATERN As Integer = 700

    ''' <summary>
    ''' Values run from 2 (区分) up to 12 (発注伝番), each one more than the member before it. The last
    ''' therefore equals C_MAX_項目, and every member can index gudt項目.
    ''' </summary>
    Public Enum KeyCtrl

        区分 = 2
        委託仕入
        伝票印刷
        店舗
        仕入先
        備考
        担当者
        処理日付
        伝票日付
        伝票番号
        発注伝番

    End Enum

    ''' <summary>
    ''' genmMode holds the current value and starts at 新規 (0).
    ''' </summary>
    Public Enum 処理Mode As Integer
        新規 = 0
        変更 = 1
        削除 = 2
    End Enum

    'コントロールの配置情報
    Public Structure 項目
        ''' <summary>
        ''' Members declared with Dim inside a Structure are Public, the same as strMemo1 and
        ''' strMemo2.
        ''' </summary>
        Dim strName As String           'コントロールのプロパティ名
        Dim intLevel As Integer         'コントロールのレベル（必須、任意、不要）
        Dim intInit As Integer          '初期表示属性（0:その他、1:入力可、2:入力不可）
        Dim intIndex As Integer         'コントロールの配置
        Dim intTabStop As Integer       'タブストップ設定（True=1、False=0、グリッド=2）
        Dim intFocus As Integer         'フォーカスの位置指定（True=1、False=0）
        Dim strNewSet As String         '新規処理で個別に設定が必要な処理情報
        Public strMemo1 As String        '空
        Public strMemo2 As String        '空
    End Structure

    '<< MainForm >>
    Public gudt項目(C_MAX_項目) As 項目


    Public genmMode As 処理Mode = 処理Mode.新規

    ''' <summary>
    ''' Per-line master values kept in gudtIniValue; the DKIN and UKIN groups follow the same plain,
    ''' S and N suffixes as the Data_M amounts copied in fncAdd仕入バラ.
    ''' </summary>
    Public Structure MasterInfo
        Public decDKIN As Decimal
        Public decDKINS As Decimal
        Public decDKINN As Decimal
        Public decUKIN As Decimal
        Public decUKINS As Decimal
        Public decUKINN As Decimal
        Public strJAN_NM As String                       '商品名
        Public strBUMON_NM As String
        Public decNowSIIRE As Decimal                      '現在の仕入先
        Public decH_KOSU As Decimal
        Public intCM1 As Integer
        Public intCM2 As Integer
    End Structure


    ''' <summary>
    ''' Default of 100 lines per slip, replaced in fncInitDB by the system master's SIDENGYO only
    ''' when that value is above 0.
    ''' </summary>
    Public gintMAX仕入伝票行 As Integer = 100

    ''' <summary>
    ''' Defaults for flags that fncInitDB reloads from other-name subs 23 and 34. gblnUse becomes
    ''' False, not True, when sub 23 holds a positive VALUE1.
    ''' </summary>
    Public gblnUse As Boolean = True                                    ''追加店舗別お気に入り商品のチェック
    Public gbln数量小数桁 As Boolean = False                            '数量の小数桁（通常０桁小数）
    ''' <summary>
    ''' Sub 40 VALUE1. A value of 1 makes the set-master reads and the product joins in the print
    ''' SQL use store 0 in place of the slip's store.
    ''' </summary>
    Public gintSyohnTenpoLock As Integer = 0                            '商品マスターの店舗ロックフラグ

    ''' <summary>
    ''' Sub 94; True when VALUE1 is positive.
    ''' </summary>
    Public gblnSyohnFlag As Boolean = False                           ' その他名称マスタ　No.94        商品マスター検索で後書きに"+"を使用する

    ''' <summary>
    ''' Sub 301; it takes VALUE1 itself when positive, so it can hold values above 1.
    ''' </summary>
    Public gintCheck差額 As Integer = 0             ' 0:チェックしない　1:チェックする
    Public gstrCompany As String = ""
    Public gblnDiffSiire As Boolean = True
    Public gblnDDATEtoNDATE As Boolean = False '入力した納品日付を処理日付に反映する初期表示
    Public glstLayOut As New List(Of String)          '画面レイアウトリスト

    ' ＊その他名称マスタ　No.170
    ' ０：標準
    ' １：最終日付（月末日）
    ' ２：最終日付（第二月末）
    Public gintMakerZero As Integer = 0

    ''' <summary>
    ''' Sub 171 VALUE1 and VALUE2. gintJan1Type picks the code layout in fncGetNewJAN: 1, 2 and 3
    ''' each have their own layout, and any other value uses the plain head-plus-sequence form.
    ''' gintJan2Type 2 adds supplier, department and price conditions in fncGetSameJanFromSyohn.
    ''' </summary>
    Public gintJan1Type As Integer = 0
    Public gintJan2Type As Integer = 0

    ''' <summary>
    ''' Sub 179 reversed: a nonzero VALUE1 or VALUE2 turns the matching flag False, and a missing
    ''' row leaves both flags True.
    ''' </summary>
    Public gblnEnableLockDate_SDate As Boolean = True   '店着日付の小さい日付の入力は可
    Public gblnEnableLockDate_DDate As Boolean = True   '処理日付の小さい日付の入力は可

    ''' <summary>
    ''' Set from other-name sub 183 in fncInitDB, together with gintTagDisable.
    ''' </summary>
    Public gbln部門名優先 As Boolean = False           '部門優先フラグ
    Public gbln原価小数桁 As Boolean = False            '原価の小数桁を可変にする

    ''' <summary>
    ''' Sub 261; True when VALUE1 is positive.
    ''' </summary>
    Public gbln開成商事 As Boolean = False              '印刷枚数が0枚の場合もタグが出力される
    '上代・下代入力時、歩積入力時、対象行和在庫が０の場合なし


    Public gintCheckDDATE As Integer = 0
    ''' <summary>
    ''' gintCheckDDATE and gintCheckSDATE come from sub 185 VALUE1 and VALUE2, gintTabOrder from sub
    ''' 276, and gblnDraroTix from sub 153 VALUE2 being positive.
    ''' </summary>
    Public gintCheckSDATE As Integer = 0
    Public gintTabOrder As Integer = 0
    Public gblnDraroTix As Boolean = False  ' タグデータ出力変更

    ''' <summary>
    ''' Sub 183 VALUE2, read in the same lookup as gbln部門名優先.
    ''' </summary>
    Public gintTagDisable As Integer = 0    'タグ出力不可区分

    ''' <summary>
    ''' Passed as the rounding mode to fncRound for cost totals (原価) and retail totals (売価) in
    ''' fncAdd仕入バラ.
    ''' </summary>
    Public gintRound原価 As Integer = 0       '原価　四捨五入　０：四捨五入　１：切上　２：切捨
    Public gintRound売価 As Integer = 0       '売価　四捨五入　０：四捨五入　１：切上　２：切捨

    ''' <summary>
    ''' Loaded by fncInitDB from other-name subs 101 to 114 in the listed order, after first being
    ''' reset to 0. They are copied to gFrmMs_Get when its version check passes.
    ''' </summary>
    Public gintDispSort_03 As Integer = 0
    Public gintDispSort_07 As Integer = 0
    Public gintDispSort_06 As Integer = 0
    Public gintDispSort_05 As Integer = 0
    Public gintDispSort_08 As Integer = 0
    Public gintDispSort_09 As Integer = 0
    Public gintDispSort_14 As Integer = 0
    Public gintDispSort_22 As Integer = 0
    Public gintDispSort_23 As Integer = 0
    Public gintDispSort_1308 As Integer = 0
    Public gintDispSort_1306 As Integer = 0
    Public gintDispSort_1303 As Integer = 0
    Public gintDispSort_10 As Integer = 0
    Public gintDispSort_04 As Integer = 0

    ''' <summary>
    ''' Runs the common start-up on gobjCommDB and, on success, copies every XML setting into the
    ''' module fields. On failure it shows a message and returns False, so the caller can end the
    ''' program.
    ''' </summary>
    Public Function fncStartMain() As Boolean
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH
        gobjCommDB.mstrPGMID = gstrPGMID

        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MessageBox.Show("プログラム開始できませんでした。強制終了いたします。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            'プログラム終了
            Return False
        End If

        ' Plain copies with no checks. gintIni会社 later appears in the company condition of the
        ' queries and updates built here, and gintIni端末 in the print filter and stamps.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni合計検証 = gobjCommDB.Xml初期設定.Xml合計検証
        gintIni複数実行 = gobjCommDB.Xml初期設定.Xml複数実行
        gintIni履歴実行 = gobjCommDB.Xml初期設定.Xml履歴実行
        gintIniMATE = gobjCommDB.Xml初期設定.XmlMATE
        gintIni発仕分配 = gobjCommDB.Xml初期設定.Xml発仕分配
        gintIni伝票変更Pass = gobjCommDB.Xml初期設定.Xml伝票変更Pass
        gintIni伝票削除Pass = gobjCommDB.Xml初期設定.Xml伝票削除Pass
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        Return True
    End Function

    ''' <summary>
    ''' Opens the database when needed, shares the connection and gobjCommDB with each helper, and
    ''' reads the start date and time. It then loads settings from the system master and the
    ''' other-name master. It returns an empty string on success, or the message to show before a
    ''' forced end. An early return leaves the later steps undone, so the fields those steps set
    ''' keep their earlier values.
    ''' </summary>
    Public Function fncInitDB() As String
        Dim intRet As Integer
        Dim dteWork1 As DateTime
        Dim dteWork2 As DateTime
        Dim dteWork3 As DateTime

        'DBオープン
        If gobjCommDB.mcnnMate.State <> ConnectionState.Closed OrElse gobjCommDB.pfcDBOpen() Then
            intRet = 0
        Else
            intRet = 1
        End If

        'DBが開かれてない場合は終了
        If intRet <> 0 Then
            Return "データベースに接続できませんでした。強制終了いたします。"
        End If

        ' Every helper gets the same connection object and common DB object, so they share one
        ' session; this must happen before any helper query below.
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjSETMF.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystem.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjSName.mcnnMate = gobjCommDB.mcnnMate
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate
        gobjTag.mcnnMate = gobjCommDB.mcnnMate
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate

        gobjSITZ.mcnnMate = gobjCommDB.mcnnMate
        gobjHACY.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate

        mobjDENP_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrmSyohn_Get.mcnnMate = gobjCommDB.mcnnMate


        gobjTanto.mobjcommDB = gobjCommDB
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjSYOHN.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjSETMF.mobjcommDB = gobjCommDB
        gobjTaxmf.mobjcommDB = gobjCommDB
        gobjSystem.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjSName.mobjcommDB = gobjCommDB
        gobjHinban.mobjcommDB = gobjCommDB
        gobjTag.mobjcommDB = gobjCommDB

        gobjSITZ.mobjcommDB = gobjCommDB
        gobjHACY.mobjcommDB = gobjCommDB
        gFrmMs_Get.mobjCmn = gobjCommDB

        mobjDENP_Get.gobjCommDB = gobjCommDB
        gFrmSyohn_Get.mobjCmn = gobjCommDB

        'システム日付取得
        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        'システムマスター情報取得
        With gobjSystem
            ' The record is cleared and given the company key before the read; a failed read ends
            ' start-up with the message below.
            .subシステム_Clear_All()
            .mudtSYSTM(0).mintKAISYA = gintIni会社

            If .fncシステム_get = True Then

                gintLockDate = .mudtSYSTM(0).mintSIRLOCK
                gint端数処理 = .mudtSYSTM(0).mintHASU
                gstrCompany = .mudtSYSTM(0).mstrNM  '会社名
                ' A SIDENGYO of zero or less keeps the default of 100 lines.
                If 0 < .mudtSYSTM(0).mintSIDENGYO Then
                    gintMAX仕入伝票行 = .mudtSYSTM(0).mintSIDENGYO
                End If

                'ロック（上代）の翌月の初日と末日
                If 0 < .mudtSYSTM(0).mintSIRLOCK Then
                    ' The yyyymmdd integer is formatted with slashes and parsed. The span starts
                    ' the day after the lock date and ends on the last day of that day's month.
                    ' With the lock on a month's last day, the span is the whole next month; with
                    ' the lock mid-month, it runs from the next day to the end of the same month.
                    dteWork1 = DateTime.Parse(Format(gintLockDate, "0000/00/00"))
                    dteWork2 = dteWork1.AddDays(1)
                    dteWork1 = New DateTime(dteWork2.Year, dteWork2.Month, 1)
                    dteWork3 = dteWork1.AddMonths(1).AddDays(-1)
                    gstrUnLockFrom = CStr(dteWork2)
                    gstrUnLockTo = CStr(dteWork3)
                End If
            Else
                Return "システムマスター情報の取得に失敗しました。強制終了します。"
            End If

        End With

        ' Each block below sets company, main key 999 and a sub-number on mudtSNAME(0), sets the
        ' field's default, then reads. The field changes only when fncその他名_get returns True, so a
        ' missing row keeps the default.
        With gobjSName
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 23
            gblnUse = True
            ''追加店舗別お気に入り商品のチェック
            If (.fncその他名_get = True) AndAlso (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gblnUse = False
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 34
            gbln数量小数桁 = False
            '数量の小数桁がある
            If (.fncその他名_get = True) AndAlso (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gbln数量小数桁 = True
            End If


            'その他名称マスター NO:40 商品マスターの店舗ロックフラグ
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            gintSyohnTenpoLock = 0
            If .fncその他名_get = True Then
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
            ' The lock flag is also pushed into gobjSYOHN, so its own lookups see the same
            ' setting.
            gobjSYOHN.mintSyohnTenpoLock = gintSyohnTenpoLock


            'その他名称マスターNo.48
            ' 1:ＪＡＮ先頭1 0:先頭0の数
            ' 2:ＪＡＮ先頭2
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 48

            gintJan1Hedda = 0
            gintJan2Hedda = 0
            If (.fncその他名_get = True) Then
                gintJan1Hedda = .mudtSNAME(0).mdecVALUE1
                gintJan2Hedda = .mudtSNAME(0).mdecVALUE2
            End If

            ' The head must print as exactly two characters: 45 passes, while 100 gives three
            ' characters and stops start-up. A missing sub 48 row leaves 0, a single character,
            ' and also stops start-up. fncGetNewJAN builds its 12-digit inputs from this head with
            ' ToString("00").
            If gintJan1Hedda.ToString.Length <> 2 Then
                Return "ＪＡＮコード作成パラメータ(先頭２桁）が不正です。" & vbCrLf & _
                       "              強制終了いたします。"
            End If


            'その他名称マスター NO:49    色名をキーとする('True')()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 49
            gblnColorNameType = False
            If (.fncその他名_get = True) And (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gblnColorNameType = True
            End If

            'その他名称マスター NO:50    サイズ名をキーとする('True')()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 50
            gblnSizeNameType = False
            If (.fncその他名_get = True) And (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gblnSizeNameType = True
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 61
            gintPricePrint = 0
            If (.fncその他名_get = True) Then
                ' CInt rounds VALUE1 to an integer using banker's rounding, so 2.5 becomes 2 and
                ' 3.5 becomes 4.
                gintPricePrint = CInt(.mudtSNAME(0).mdecVALUE1)
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 94
            gblnSyohnFlag = False
            If (.fncその他名_get = True) And (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gblnSyohnFlag = True
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 301
            gintCheck差額 = 0
            If (.fncその他名_get = True) And (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gintCheck差額 = CInt(.mudtSNAME(0).mdecVALUE1)
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 168
            gblnDDATEtoNDATE = False
            If (.fncその他名_get = True) And (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gblnDDATEtoNDATE = True
            End If

            ' その他名称マスタ　No.170
            ' ０：標準
            ' １：最終日付（月末日）
            ' ２：最終日付（第二月末）
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 170
            gintMakerZero = 0
            If (.fncその他名_get = True) Then
                gintMakerZero = CInt(.mudtSNAME(0).mdecVALUE1)
            End If

            ' その他名称マスタ　No.171
            ' ０：標準
            ' １：仕入先、ＳＫ区分、日付(年月)、伝票番号
            ' ２：仕入先、ＳＫ区分、日付(年月)
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 171
            gintJan1Type = 0
            gintJan2Type = 0
            If (.fncその他名_get = True) Then
                ' The two values feed separate settings: the code layout in fncGetNewJAN and the
                ' matching rules in fncGetSameJanFromSyohn.
                gintJan1Type = CInt(.mudtSNAME(0).mdecVALUE1)
                gintJan2Type = CInt(.mudtSNAME(0).mdecVALUE2)
            End If

            ' 日付が1:変更した時、2:登録の時にロックされる場合でも、登録ができる。
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 179

            gblnEnableLockDate_SDate = True
            gblnEnableLockDate_DDate = True
            If (.fncその他名_get = True) Then
                ' CBool of a Decimal is True for any nonzero value, so a VALUE1 of 1 gives False
                ' here and 0 gives True.
                gblnEnableLockDate_SDate = Not CBool(.mudtSNAME(0).mdecVALUE1)
                gblnEnableLockDate_DDate = Not CBool(.mudtSNAME(0).mdecVALUE2)
            End If


            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 183
            gbln部門名優先 = False
            gintTagDisable = 0
            ' gbln部門名優先 ends True whenever the row is found, whether VALUE1 is positive or not.
            If (.fncその他名_get = True) Then
                gbln部門名優先 = True
                If .mudtSNAME(0).mdecVALUE1 > 0 Then
                    gbln部門名優先 = True
                End If
                gintTagDisable = CInt(.mudtSNAME(0).mdecVALUE2)
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 212
            gbln原価小数桁 = False
            '原価の小数桁可変にする
            If (.fncその他名_get = True) AndAlso (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gbln原価小数桁 = True
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 261
            gbln開成商事 = False
            '印刷枚数が0枚の場合もタグが出力される
            '上代・下代入力時、歩積入力時、対象行和在庫が０の場合なし
            If (.fncその他名_get = True) AndAlso (.mudtSNAME(0).mdecVALUE1 > 0) Then
                gbln開成商事 = True
            End If

            ' その他名称マスタ　No.185
            ' 1:請求基準日付　0:チェックしない　1:チェックする　0:者着日付
            ' 2:編集可　1:編集不可
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 185

            gintCheckDDATE = 0
            gintCheckSDATE = 0

            If (.fncその他名_get = True) Then
                gintCheckDDATE = CInt(.mudtSNAME(0).mdecVALUE1)
                gintCheckSDATE = CInt(.mudtSNAME(0).mdecVALUE2)
            End If

            ' その他名称マスタ　No.276
            ' 0：項目順
            ' 1：採寸順
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 276
            gintTabOrder = 0
            If .fncその他名_get = True Then
                gintTabOrder = CInt(.mudtSNAME(0).mdecVALUE1)
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 153
            gblnDraroTix = False
            If .fncその他名_get = True Then
                ' This sub-number reads VALUE2; VALUE1 is not consulted.
                If 0 < .mudtSNAME(0).mdecVALUE2 Then
                    gblnDraroTix = True
                End If
            End If

        End With


        ' No stored setting is read for this rounding value; it is fixed at 0 on each start-up.
        gint歩積み端数処理 = 0

        ' Every display-order value is cleared before the reads, so any missing sub-number leaves
        ' 0.
        gintDispSort_03 = 0
        gintDispSort_07 = 0
        gintDispSort_06 = 0
        gintDispSort_05 = 0
        gintDispSort_08 = 0
        gintDispSort_09 = 0
        gintDispSort_14 = 0
        gintDispSort_22 = 0
        gintDispSort_23 = 0
        gintDispSort_1308 = 0
        gintDispSort_1306 = 0
        gintDispSort_1303 = 0
        gintDispSort_10 = 0
        gintDispSort_04 = 0

        With gobjSName
            'その他名称マスター 
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 101
            If (.fncその他名_get = True) Then gintDispSort_03 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 102
            If (.fncその他名_get = True) Then gintDispSort_07 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 103
            If (.fncその他名_get = True) Then gintDispSort_06 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 104
            If (.fncその他名_get = True) Then gintDispSort_05 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 105
            If (.fncその他名_get = True) Then gintDispSort_08 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 106
            If (.fncその他名_get = True) Then gintDispSort_09 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 107
            If (.fncその他名_get = True) Then gintDispSort_14 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 108
            If (.fncその他名_get = True) Then gintDispSort_22 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 109
            If (.fncその他名_get = True) Then gintDispSort_23 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 110
            If (.fncその他名_get = True) Then gintDispSort_1308 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 111
            If (.fncその他名_get = True) Then gintDispSort_1306 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 112
            If (.fncその他名_get = True) Then gintDispSort_1303 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 113
            If (.fncその他名_get = True) Then gintDispSort_10 = CInt(.mudtSNAME(0).mdecVALUE1)
            .mudtSNAME(0).mlngSUB = 114
            If (.fncその他名_get = True) Then gintDispSort_04 = CInt(.mudtSNAME(0).mdecVALUE1)
        End With
        With gFrmMs_Get
            ' Dots are stripped from the form's ProductVersion and the digits are read as one
            ' integer. The copy happens only when that number is at least 2000; otherwise the
            ' form's display-order properties are left unset here.
            If CInt(Replace(.ProductVersion, ".", "")) >= 2000 Then
                .intDispSort_03 = gintDispSort_03
                .intDispSort_07 = gintDispSort_07
                .intDispSort_06 = gintDispSort_06
                .intDispSort_05 = gintDispSort_05
                .intDispSort_08 = gintDispSort_08
                .intDispSort_09 = gintDispSort_09
                .intDispSort_14 = gintDispSort_14
                .intDispSort_22 = gintDispSort_22
                .intDispSort_23 = gintDispSort_23
                .intDispSort_1308 = gintDispSort_1308
                .intDispSort_1306 = gintDispSort_1306
                .intDispSort_1303 = gintDispSort_1303
                .intDispSort_10 = gintDispSort_10
                .intDispSort_04 = gintDispSort_04
            End If
        End With

        ' An empty string tells the caller that start-up succeeded.
        Return ""

    End Function

    ''' <summary>
    ''' Resets every total on a Data_T record passed by reference, so the caller's variable changes.
    ''' strMEMO becomes a single space, not an empty string.
    ''' </summary>
    Public Sub subClearT(ByRef udtT As clsSITZ.ClsSITZ.Data_T)
        'テイル
        udtT.intGYO = 0
        udtT.lngTANTO = 0
        udtT.decTKOSU = 0
        udtT.decTDKEI = 0
        udtT.decTDKEIS = 0
        udtT.decTDKEIN = 0
        udtT.decTUKEI = 0
        udtT.decTUKEIS = 0
        udtT.decTUKEIN = 0

        udtT.decSZEI_TAISYO_D = 0
        udtT.decSZEI_TAISYO_U = 0
        udtT.decUZEI_TAISYO_D = 0
        udtT.decUZEI_TAISYO_U = 0
        udtT.decHZEI_TAISYO_D = 0
        udtT.decHZEI_TAISYO_U = 0

        udtT.decNEBIKI = 0
        udtT.decSORYO = 0
        udtT.decTAXKIN = 0
        udtT.intITAK = 0
        udtT.decSKEI = 0

        udtT.lngTEGATA = 0
        udtT.intTEDATE = 0
        udtT.decTESURYO = 0
        udtT.lngZAN = 0
        udtT.strMEMO = " "
        udtT.intDENPR = 0

        udtT.decSZEI_TAISYO_SD = 0
        udtT.decTSDKEI = 0
        udtT.decTSDKEIS = 0
        udtT.decTSDKEIN = 0
        udtT.decTSKKEI = 0
        udtT.decTSKKEIS = 0
        udtT.decTSKKEIN = 0
        udtT.decTAXSKKIN = 0

    End Sub

    '***　2017/07/25　***
    Public Function fncAdd仕入バラ(ByVal udtM As clsSITZ.ClsSITZ.Data_M, _
                                   ByRef lstBara As List(Of clsSITZ.ClsSITZ.Data_M), _
                                   ByVal intTenpo As Integer) As Integer
        ' Adds one line to lstBara for each set-master row of udtM's code and returns the number
        ' of rows read. A count of 0 or less from fncGetAll is returned as it is, with nothing
        ' added. A component missing from the product master stops the loop and returns -1,
        ' leaving any lines already added in lstBara.
        Dim blnRet As Boolean
        Dim intIP2 As Integer
        Dim intCnt As Integer
        Dim udtMBara As New clsSITZ.ClsSITZ.Data_M

        intIP2 = 0

        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = udtM.lngJAN

            ' With the store lock on, set-master rows are read for store 0; the product read below
            ' still uses intTenpo.
            If gintSyohnTenpoLock = 1 Then
                .mintTenpo = 0
            End If

            intCnt = gobjSETMF.fncGetAll()

            If intCnt <= 0 Then
                Return intCnt
            Else
                ' This loop reads mudtSETMF from index 1 up to intCnt.
                For intIP2 = 1 To intCnt


                    gobjSYOHN.sub商品_Clear_All()
                    With gobjSYOHN.mudtSYOHN(0)
                        .mintKAISYA = gintIni会社
                        .mintTENPO = intTenpo
                        .mlngCD = gobjSETMF.mudtSETMF(intIP2).mlngJAN
                        blnRet = gobjSYOHN.fnc商品_get
                    End With
                    If blnRet = True Then

                        'セットされているデータも伝票に追加する
                        'データをセットする
                        udtMBara.intLine = udtM.intLine
                        udtMBara.intMKUBN = gobjSYOHN.mudtSYOHN(0).mintSETKUB
                        udtMBara.intBGYO = gobjSETMF.mudtSETMF(intIP2).mintGYO
                        udtMBara.intMAKER = gobjSYOHN.mudtSYOHN(0).mintMAKER
                        udtMBara.intBUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                        udtMBara.lngJAN = gobjSETMF.mudtSETMF(intIP2).mlngJAN
                        udtMBara.intTOKUBAI = 0
                        udtMBara.intHAHOU = udtM.intHAHOU
                        udtMBara.intITAK = gobjSYOHN.mudtSYOHN(0).mintITAK
                        udtMBara.intTAXKUBN = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                        ' Component quantity is the set row's quantity times the parent's
                        ' quantity: a set row of 3 on a slip quantity of 2 gives 6.
                        udtMBara.decKOSU = gobjSETMF.mudtSETMF(intIP2).mdecKOSU * udtM.decKOSU 'セットの入数は商品の入数
                        udtMBara.decDKIN = gobjSETMF.mudtSETMF(intIP2).mdecDKIN        '下代金額
                        udtMBara.decDKINS = gobjSETMF.mudtSETMF(intIP2).mdecDKINS         '下代金額（税抜）
                        udtMBara.decUKIN = gobjSETMF.mudtSETMF(intIP2).mdecUKIN        '上代金額
                        udtMBara.decUKINS = gobjSETMF.mudtSETMF(intIP2).mdecUKINS        '上代金額（税抜）

                        '合計金額編集
                        udtMBara.decDKEI = fncRound(udtMBara.decDKIN * udtMBara.decKOSU, 0, gintRound原価)
                        udtMBara.decDKEIS = fncRound(udtMBara.decDKINS * udtMBara.decKOSU, 0, gintRound原価)
                        udtMBara.decUKEI = fncRound(udtMBara.decUKIN * udtMBara.decKOSU, 0, gintRound売価)
                        udtMBara.decUKEIS = fncRound(udtMBara.decUKINS * udtMBara.decKOSU, 0, gintRound売価)

                        udtMBara.intZKOSIN = 0
                        '消費税区分(0:税込,1:税抜,2:非課税) 
                        Select Case udtM.intTAXKUBN
                            Case 0 '仕入時消費税区分　0:税込　1:税抜　2:非課税　3:伝票単位
                                udtMBara.decDKINN = udtMBara.decDKIN        '下代金額（内税）
                                udtMBara.decUKINN = udtMBara.decUKIN        '上代金額（内税）
                                udtMBara.decDKEIN = udtMBara.decDKEI        '下代金計（内税）
                                udtMBara.decUKEIN = udtMBara.decUKEI        '上代金計（内税）
                            Case 1 '仕入時消費税区分　0:税込　1:税抜　2:非課税　3:伝票単位
                                udtMBara.decDKINN = udtMBara.decDKINS       '下代金額（内税）
                                udtMBara.decUKINN = udtMBara.decUKINS       '上代金額（内税）
                                udtMBara.decDKEIN = udtMBara.decDKEIS       '下代金計（内税）
                                udtMBara.decUKEIN = udtMBara.decUKEIS       '上代金計（内税）
                            Case 2 '仕入時消費税区分　0:税込　1:税抜　2:非課税　3:伝票単位
                                udtMBara.decDKINN = udtMBara.decDKINS       '下代金額（内税）
                                udtMBara.decUKINN = udtMBara.decUKINS       '上代金額（内税）
                                udtMBara.decDKEIN = udtMBara.decDKEIS       '下代金計（内税）
                                udtMBara.decUKEIN = udtMBara.decUKEIS       '上代金計（内税）
                        End Select

                        udtMBara.intchkDelete = 0
                        ' decKKEIN is chosen by the component's own tax class from SIRTAX, not the
                        ' parent's: class 1 takes the S total, and any other class takes the plain
                        ' total.
                        udtMBara.decKKEI = udtMBara.decDKEI

                        udtMBara.decKKEIS = udtMBara.decDKEIS
                        If udtMBara.intTAXKUBN = 1 Then              '1:税抜
                            udtMBara.decKKEIN = udtMBara.decKKEIS     'ソート用   
                        Else
                            udtMBara.decKKEIN = udtMBara.decKKEI
                        End If

                        udtMBara.decPKEIN = 0

                        udtMBara.intGENKA = udtMBara.decDKEI

                        ' Names are trimmed by byte size, 30 for the product name and 20 for the
                        ' maker name; the season and department names are looked up without
                        ' trimming.
                        udtMBara.strNAME = fncTrimByteSize(gobjSYOHN.mudtSYOHN(0).mstrNM, 30)

                        udtMBara.strHINKUBNNM = fncGetNM_MyTable(gdtbMAKER, udtMBara.intMAKER)
                        udtMBara.strHINKUBNNM = fncTrimByteSize(udtMBara.strHINKUBNNM, 20)

                        udtMBara.strKISETUNM = fncGetNM_MyTable(gdtb季節, udtMBara.intKISETU)

                        udtMBara.strBUMONNM = fncGetNM_MyTable(gdtbBUMON, udtMBara.intBUMON)

                        udtMBara.intTAG_Flag = 0
                        udtMBara.intALL_DKIN_Chg = 0
                        lstBara.Add(udtMBara)
                    Else
                        ' Returning -1 tells the caller that a component is missing; lines added
                        ' before it stay in lstBara.
                        intCnt = -1
                        Exit For
                    End If
                Next
            End If
        End With

        Return intCnt

    End Function

    ''' <summary>
    ''' Fills gdtbPrint from the given SQL, fills in colour and size names, flips signs for KUBN 2
    ''' and 12, then shows the report in frmView. It returns True only when the viewer closes with
    ''' Yes. No rows shows a message and returns False, and a negative count returns False without a
    ''' message.
    ''' </summary>
    Public Function fncPrint(CntFP As cntFkeyPanel.cntFkeyPanel, strSQL As String) As Boolean
        Dim intCnt1 As Integer = -1
        Dim objRptSITZ As rptSITZ
        Dim dtColum As DataColumn

        CntFP.mcntFPstrMsg = " 印刷データ収集中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        ' Progress runs on a scale of 100: 0 while collecting, 30 once the data is ready and 100
        ' after the report runs.
        CntFP.mcntFPintPbar(0) = 100
        CntFP.mcntFPintPbar(1) = 0
        ' The name columns are declared with a 20-character limit and an empty default before the
        ' first fill; the table is then kept for later calls.
        If gdtbPrint Is Nothing Then
            gdtbPrint = New DataTable   'データテーブルの生成
            gdtbPrint.Columns.Add("COLOR_NM", GetType(String))
            gdtbPrint.Columns("COLOR_NM").MaxLength = 20
            gdtbPrint.Columns("COLOR_NM").DefaultValue = ""
            gdtbPrint.Columns.Add("SIZE_NM", GetType(String))
            gdtbPrint.Columns("SIZE_NM").MaxLength = 20
            gdtbPrint.Columns("SIZE_NM").DefaultValue = ""
        End If


        intCnt1 = gobjSITZ.FncSQL_DataTable_EXEC(strSQL, gdtbPrint)

        If intCnt1 = 0 Then
            MessageBox.Show("印刷する伝票はありません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        If intCnt1 < 0 Then
            Return False
        End If

        ' Columns are made writable so that subSetColorSizeNM can overwrite names and amounts in
        ' place.
        For Each dtColum In gdtbPrint.Columns
            dtColum.ReadOnly = False
        Next

        Call subSetColorSizeNM(gdtbPrint)

        CntFP.mcntFPintPbar(1) = 30
        CntFP.cntsubFP_Disp(6)
        objRptSITZ = New rptSITZ
        objRptSITZ.DataSource = gdtbPrint
        ' The report prints landscape; Run fills the document already attached to the viewer
        ' before the dialog is shown.
        objRptSITZ.Document.Printer.Landscape = True
        'ビューワに結果帳票を設定して帳票を表示
        frmView.Viewer1.Document = objRptSITZ.Document
        Call objRptSITZ.Run()
        CntFP.mcntFPintPbar(1) = 100
        CntFP.cntsubFP_Disp(6)
        If frmView.ShowDialog = DialogResult.Yes Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the print query for store intTenpo's slips that have DENPR 1, DELDATE 0 and TNMTNO
    ''' equal to this terminal's number. Detail lines join their totals row on eight key columns.
    ''' Only rows with BGYO 0 are taken, so component lines carrying a nonzero set-master row number
    ''' are left out.
    ''' </summary>
    Public Function fncMakePrintSQL(ByVal intTenpo As Integer) As String
        Dim strSQL As String

        strSQL = ""
        strSQL = strSQL & " SELECT "
        strSQL = strSQL & "   NVL(A.KUBN    ,0 ) AS KUBN    "
        strSQL = strSQL & "  ,NVL(A.TENPO   ,0 ) AS TENPO   "
        strSQL = strSQL & "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "
        strSQL = strSQL & "  ,NVL(D.NM   ,' '  ) AS SIIRE_NM "
        strSQL = strSQL & "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL = strSQL & "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL = strSQL & "  ,NVL(G.MEMO  ,' ' ) AS MEMO "
        strSQL = strSQL & "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL = strSQL & "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL = strSQL & "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strSQL = strSQL & "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL = strSQL & "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL = strSQL & "  ,NVL(B.NM     ,' ') AS JAN_NM "
        strSQL = strSQL & "  ,NVL(F.NM     ,' ') AS BUMON_NM "
        strSQL = strSQL & "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strSQL = strSQL & "  ,NVL(A.SDKINN   ,0 ) AS DKINN  "
        strSQL = strSQL & "  ,NVL(A.UKINN   ,0 ) AS UKINN  "
        strSQL = strSQL & "  ,NVL(A.SDKEIN   ,0 ) AS DKEIN  "
        strSQL = strSQL & "  ,NVL(A.UKEIN   ,0 ) AS UKEIN  "
        strSQL = strSQL & "  ,NVL(A.HINBAN ,' ') AS HINBAN "
        strSQL = strSQL & "  ,NVL(A.COLOR ,' ' ) AS COLOR_NM "
        strSQL = strSQL & "  ,NVL(A.SSIZE ,' ' ) AS SIZE_NM "
        strSQL = strSQL & "  ,NVL(A.COLONO  ,0 ) AS COLONO "
        strSQL = strSQL & "  ,NVL(A.SIZENO  ,0 ) AS SIZENO "

        strSQL = strSQL & "  ,NVL(G.TKOSU    ,0 ) AS TKOSU   "
        strSQL = strSQL & "  ,NVL(G.TSDKEIN   ,0 ) AS TDKEIN  "
        strSQL = strSQL & "  ,NVL(G.TUKEIN   ,0 ) AS TUKEIN  "
        ' Old-style Oracle joins: (+) marks the name tables as optional, so a missing product,
        ' store, supplier, staff or department name comes back as the NVL blank.
        strSQL = strSQL & " FROM SITZM A, SYOHN B, TENPO C, SIIRE D, TANTO E, BUMON F, SITZT G"
        strSQL = strSQL & " WHERE "

        '合計テーブルと比較条件 
        strSQL = strSQL & "      A.KAISYA  = G.KAISYA "
        strSQL = strSQL & "  AND A.S_DATE  = G.S_DATE "
        strSQL = strSQL & "  AND A.TENPO  = G.TENPO "
        strSQL = strSQL & "  AND A.KUBN  = G.KUBN "

        strSQL = strSQL & "  AND A.SIIRE  = G.SIIRE "
        strSQL = strSQL & "  AND A.SEQ  = G.SEQ "
        strSQL = strSQL & "  AND A.DDATE  = G.DDATE "
        strSQL = strSQL & "  AND A.DENP  = G.DENP "

        strSQL = strSQL & "  AND A.BGYO = 0 "

        strSQL = strSQL & "  AND G.KAISYA = " + gintIni会社.ToString
        strSQL = strSQL & "  AND G.TENPO = " + intTenpo.ToString
        strSQL = strSQL & "  AND G.DENPR = 1 "
        strSQL = strSQL & "  AND G.DELDATE = 0 "
        strSQL = strSQL & "  AND G.TNMTNO = " + gintIni端末.ToString


        'SYOHNとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = B.KAISYA(+)"
        ' With the store lock on, product names come from store 0, matching the set-master reads.
        If gintSyohnTenpoLock = 1 Then
            strSQL = strSQL & "  AND 0 = B.TENPO(+)"
        Else
            strSQL = strSQL & "  AND A.TENPO  = B.TENPO(+)"
        End If
        strSQL = strSQL & "  AND A.JAN    = B.CD(+)"
        'TENPOとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = C.KAISYA(+)"
        strSQL = strSQL & "  AND A.TENPO = C.CD(+)"
        'SIIREとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = D.KAISYA(+)"
        strSQL = strSQL & "  AND A.SIIRE = D.CD(+)"
        'TANTOとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = E.KAISYA(+)"
        strSQL = strSQL & "  AND A.TANTO = E.CD(+)"
        'BUMONとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = F.KAISYA(+)"
        strSQL = strSQL & "  AND A.BUMON  = F.CD(+)"

        'ソート条件

        strSQL = strSQL & " ORDER BY A.KUBN, A.TENPO, A.SIIRE, A.DDATE, A.DENP, A.GYO "

        Return strSQL
    End Function

    ''' <summary>
    ''' Same columns, joins and sort as fncMakePrintSQL, but it selects the one slip whose full key
    ''' is in gobjSITZ.mudtKey, whatever its DENPR flag or terminal. mudtKey must be filled before
    ''' the call.
    ''' </summary>
    Public Function fncMakeNowSQL() As String
        Dim strSQL As String

        strSQL = ""
        strSQL = strSQL & " SELECT "
        strSQL = strSQL & "   NVL(A.KUBN    ,0 ) AS KUBN    "
        strSQL = strSQL & "  ,NVL(A.TENPO   ,0 ) AS TENPO   "
        strSQL = strSQL & "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "
        strSQL = strSQL & "  ,NVL(D.NM   ,' '  ) AS SIIRE_NM "
        strSQL = strSQL & "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strSQL = strSQL & "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strSQL = strSQL & "  ,NVL(G.MEMO  ,' ' ) AS MEMO "
        strSQL = strSQL & "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strSQL = strSQL & "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strSQL = strSQL & "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strSQL = strSQL & "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strSQL = strSQL & "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
        strSQL = strSQL & "  ,NVL(B.NM     ,' ') AS JAN_NM "
        strSQL = strSQL & "  ,NVL(F.NM     ,' ') AS BUMON_NM "
        strSQL = strSQL & "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strSQL = strSQL & "  ,NVL(A.SDKINN   ,0 ) AS DKINN  "
        strSQL = strSQL & "  ,NVL(A.UKINN   ,0 ) AS UKINN  "
        strSQL = strSQL & "  ,NVL(A.SDKEIN   ,0 ) AS DKEIN  "
        strSQL = strSQL & "  ,NVL(A.UKEIN   ,0 ) AS UKEIN  "
        strSQL = strSQL & "  ,NVL(A.HINBAN ,' ') AS HINBAN "
        strSQL = strSQL & "  ,NVL(A.COLOR ,' ' ) AS COLOR_NM "
        strSQL = strSQL & "  ,NVL(A.SSIZE ,' ' ) AS SIZE_NM "
        strSQL = strSQL & "  ,NVL(A.COLONO  ,0 ) AS COLONO "
        strSQL = strSQL & "  ,NVL(A.SIZENO  ,0 ) AS SIZENO "
        strSQL = strSQL & "  ,NVL(G.TKOSU    ,0 ) AS TKOSU   "
        strSQL = strSQL & "  ,NVL(G.TSDKEIN   ,0 ) AS TDKEIN  "
        strSQL = strSQL & "  ,NVL(G.TUKEIN   ,0 ) AS TUKEIN  "
        strSQL = strSQL & " FROM SITZM A, SYOHN B, TENPO C, SIIRE D, TANTO E, BUMON F, SITZT G"
        strSQL = strSQL & " WHERE "

        '合計テーブルと比較条件 
        strSQL = strSQL & "      A.KAISYA  = G.KAISYA "
        strSQL = strSQL & "  AND A.S_DATE  = G.S_DATE "
        strSQL = strSQL & "  AND A.TENPO  = G.TENPO "
        strSQL = strSQL & "  AND A.KUBN  = G.KUBN "

        strSQL = strSQL & "  AND A.SIIRE  = G.SIIRE "
        strSQL = strSQL & "  AND A.SEQ  = G.SEQ "
        strSQL = strSQL & "  AND A.DDATE  = G.DDATE "
        strSQL = strSQL & "  AND A.DENP  = G.DENP "

        strSQL = strSQL & "  AND A.BGYO = 0 "

        strSQL = strSQL & "  AND G.KAISYA = " + gintIni会社.ToString
        strSQL = strSQL & "  AND G.DELDATE = 0 "

        With gobjSITZ
            strSQL = strSQL & "  AND G.S_DATE   = " + .mudtKey.intS_DATE.ToString
            strSQL = strSQL & "  AND G.TENPO   = " + .mudtKey.intTENPO.ToString
            strSQL = strSQL & "  AND G.KUBN   = " + .mudtKey.intKUBN.ToString
            strSQL = strSQL & "  AND G.SIIRE   = " + .mudtKey.intSIIRE.ToString
            strSQL = strSQL & "  AND G.DDATE   = " + .mudtKey.intDDATE.ToString
            strSQL = strSQL & "  AND G.DENP   = " + .mudtKey.intDENP.ToString
            strSQL = strSQL & "  AND G.SEQ   = " + .mudtKey.intSEQ.ToString
        End With


        'SYOHNとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = B.KAISYA(+)"
        If gintSyohnTenpoLock = 1 Then
            strSQL = strSQL & "  AND 0 = B.TENPO(+)"
        Else
            strSQL = strSQL & "  AND A.TENPO  = B.TENPO(+)"
        End If
        strSQL = strSQL & "  AND A.JAN    = B.CD(+)"
        'TENPOとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = C.KAISYA(+)"
        strSQL = strSQL & "  AND A.TENPO = C.CD(+)"
        'SIIREとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = D.KAISYA(+)"
        strSQL = strSQL & "  AND A.SIIRE = D.CD(+)"
        'TANTOとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = E.KAISYA(+)"
        strSQL = strSQL & "  AND A.TANTO = E.CD(+)"
        'BUMONとの結合条件
        strSQL = strSQL & "  AND A.KAISYA = F.KAISYA(+)"
        strSQL = strSQL & "  AND A.BUMON  = F.CD(+)"

        'ソート条件

        strSQL = strSQL & " ORDER BY A.KUBN, A.TENPO, A.SIIRE, A.DDATE, A.DENP, A.GYO "

        Return strSQL
    End Function

    ''' <summary>
    ''' Runs over every row of the print table. When names are not the key, colour and size names
    ''' are rebuilt from COLONO and SIZENO. A number of 0 gives an empty name, and size names are
    ''' read from other-name main key 6.
    ''' </summary>
    Private Sub subSetColorSizeNM(ByRef dtbPrint As DataTable)
        Dim dtRow As DataRow

        For Each dtRow In dtbPrint.Rows

            If gblnColorNameType = False Then
                If Val(dtRow("COLONO")) = 0 Then
                    dtRow("COLOR_NM") = ""
                Else
                    dtRow("COLOR_NM") = fncGetNM_MyTable(gdtbColor, dtRow("COLONO"))
                End If
            End If

            If gblnSizeNameType = False Then
                If Val(dtRow("SIZENO")) = 0 Then
                    dtRow("SIZE_NM") = ""
                Else
                    dtRow("SIZE_NM") = fncGetSIZE_NM(6, dtRow("SIZENO"))
                End If
            End If

            ' Rows of class 2 or 12 print with negated quantity and amounts on both the line and
            ' the slip totals; for example, KOSU 5 becomes -5.
            Select Case CInt(dtRow("KUBN"))
                Case 2, 12
                    dtRow("KOSU") = (-1 * CDec(dtRow("KOSU")))
                    dtRow("DKEIN") = (-1 * CDec(dtRow("DKEIN")))
                    dtRow("UKEIN") = (-1 * CDec(dtRow("UKEIN")))

                    dtRow("TKOSU") = (-1 * CDec(dtRow("TKOSU")))
                    dtRow("TDKEIN") = (-1 * CDec(dtRow("TDKEIN")))
                    dtRow("TUKEIN") = (-1 * CDec(dtRow("TUKEIN")))
            End Select

        Next

    End Sub


    ''' <summary>
    ''' Shows a progress message, sets company and program ID on gobjSITZ, and returns the result of
    ''' FncSITZ_Update_DENPR. It passes this terminal's number, the same number fncMakePrintSQL
    ''' filters on.
    ''' </summary>
    Public Function fncUpdatePrintFlg(CntFP As cntFkeyPanel.cntFkeyPanel) As Boolean

        CntFP.mcntFPstrMsg = " 印刷済フラグ更新中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        With gobjSITZ
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
        End With

        Return gobjSITZ.FncSITZ_Update_DENPR(gintIni端末)

    End Function

    ''' <summary>
    ''' Checks that a set code has set-master rows and that each component exists in the product
    ''' master for intTenpo. It returns an empty string when every check passes, or the first
    ''' message that applies, stopping at the first missing component.
    ''' </summary>
    Public Function fncCheck_Bara(intTenpo As Integer, lngJAN As Long) As String
        Dim intIP2 As Integer
        Dim intCnt As Integer

        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = lngJAN

            ' Same store-0 rule as fncAdd仕入バラ for the set-master read; the product check uses
            ' intTenpo as given.
            If gintSyohnTenpoLock = 1 Then
                .mintTenpo = 0
            End If

            intCnt = gobjSETMF.fncGetAll()

            If intCnt <= 0 Then
                Return "セットマスターにバラ商品の登録がありません。"

            Else
                For intIP2 = 1 To intCnt

                    With gobjSYOHN
                        .mintKaisya = gintIni会社
                        .mintTenpo = intTenpo
                        .mlngCd = gobjSETMF.mudtSETMF(intIP2).mlngJAN
                    End With

                    If gobjSYOHN.fncSyohn_Check = False Then
                        Return "商品マスターに該当バラ商品の登録がありません。"
                    End If

                Next
            End If

        End With

        Return ""
    End Function

    ''' <summary>
    ''' Builds a new product code and returns it, 0 when none could be made, or -2 when the label
    ''' sequence could not be reset. Layout 2 builds a single code from the slip number. The other
    ''' layouts draw from LABELSEQ_999 until a code passes fncＪＡＮ_Chk_Add and is absent from SYOHN.
    ''' </summary>
    Public Function fncGetNewJAN(ByVal strGyoBumon As String, _
                                 ByVal intMaker As Integer) As Long
        Dim strGyoBumon2 As String
        Dim intIP As Integer

        fncGetNewJAN = 0
        intIP = 0

        ' Layout 2 joins the head, the six-digit slip number and strGyoBumon: head 45, slip 123
        ' and "0102" give 450001230102. Only a 12-digit input goes to fncＪＡＮ_Chk_Add, and this
        ' path makes no existence check and never loops.
        If gintJan1Type = 2 Then
            strGyoBumon2 = gobjSITZ.mudtKey.intDENP.ToString("000000") & strGyoBumon
            gobj共通JAN.mlngInJAN = CLng(gintJan1Hedda.ToString("00") & strGyoBumon2)

            'JANコードチェック＆取得
            If gobj共通JAN.mlngInJAN.ToString.Length = 12 Then
                If gobj共通JAN.fncＪＡＮ_Chk_Add = True Then
                    fncGetNewJAN = gobj共通JAN.mlngOutJAN
                End If
            End If

            Return fncGetNewJAN

        End If

        ' Each pass draws one sequence value. The default layout is head × 10^10 plus the value,
        ' so head 45 and value 123 give 450000000123. A code that fails fncＪＡＮ_Chk_Add or already
        ' exists makes the loop draw again. The loop ends only on a free code, a lookup error or a
        ' failed reset.
        Do
            'SEQ-999 初期化フラグ（999で初期化）
            gobjCommDB.pfcGetLabelSEQ_999()

            ' 基本コード+新規SEQ
            gobj共通JAN.mlngInJAN = gintJan1Hedda * 10000000000& + gobjCommDB.mintLabelSEQ_999

            ' その他マスター171番
            ' 1:仕入先、ＳＫ区分、日付(年月)、伝票番号
            ' 2:仕入先、ＳＫ区分、日付(年月)
            If gintJan1Type = 1 Then
                ' Type 1 has only five digits for the sequence. A value above 99999 resets the
                ' sequence and draws again.
                If gobjCommDB.mintLabelSEQ_999 > 99999 Then
                    '上限を超えたらSEQ-999の初期化
                    If ResetLabelSEQ_999() = False Then
                        Return -2
                    End If
                    Continue Do
                End If

                ' Layout 1 joins the head, the supplier as three digits, the month plus 40, and
                ' the value as five digits. Substring(4, 2) takes the month of a yyyymmdd DDATE,
                ' so head 45, supplier 12, month 7 and value 123 give 450124700123.
                strGyoBumon2 = gobjSITZ.mudtKey.intSIIRE.ToString("000")
                intIP = CInt(gobjSITZ.mudtKey.intDDATE.ToString.Substring(4, 2)) + 40
                gobj共通JAN.mlngInJAN = CLng(gintJan1Hedda.ToString("00") & strGyoBumon2 _
                                             & intIP.ToString("00") _
                                             & gobjCommDB.mintLabelSEQ_999.ToString("00000"))
            End If

            If gintJan1Type = 3 Then
                ' Layout 3 keeps seven digits for the value: head, maker as three digits, then the
                ' value. For example, head 45, maker 8 and value 123 give 450080000123; a value
                ' above 9999999 resets the sequence and draws again.
                If gobjCommDB.mintLabelSEQ_999 > 9999999 Then
                    '上限を超えたらSEQ-999の初期化
                    If ResetLabelSEQ_999() = False Then
                        Return -2
                    End If
                    Continue Do
                End If
                gobj共通JAN.mlngInJAN = CLng(gintJan1Hedda.ToString("00") & intMaker.ToString("000") _
                                             & gobjCommDB.mintLabelSEQ_999.ToString("0000000"))
            End If

            'JANコードチェック＆取得
            If gobj共通JAN.fncＪＡＮ_Chk_Add = True Then
                fncGetNewJAN = gobj共通JAN.mlngOutJAN
                ' CheckJanExist returns a row count. 0 means the code is free, -1 is a query error
                ' and makes this function return 0, and any higher count loops for another value.
                intIP = CheckJanExist(fncGetNewJAN)
                If intIP = 0 Then
                    'システムのチェックをパス
                    Exit Do
                End If
                If intIP = -1 Then
                    Return 0
                End If
            End If

        Loop

        Return fncGetNewJAN

    End Function

    ''' <summary>
    ''' Counts the company's SYOHN rows with this code across all stores, deleted rows included. It
    ''' returns the count, or -1 after logging the SQL when the query fails.
    ''' </summary>
    Public Function CheckJanExist(ByVal lngJan As Long) As Integer
        Dim objDR As Oracle.DataAccess.Client.OracleDataReader = Nothing
        Dim objCmd As New Oracle.DataAccess.Client.OracleCommand
        Dim strSQL As String = ""
        Dim intCnt As Integer = 0

        strSQL = strSQL & "select count(*) from SYOHN"
        strSQL = strSQL & " where KAISYA  = " + gintIni会社.ToString
        strSQL = strSQL & "   and CD = " + lngJan.ToString

        Try
            With objCmd
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With


            objDR = objCmd.ExecuteReader()
            If objDR.Read = True Then
                intCnt = objDR(0)
            End If

        Catch ex As Exception
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            intCnt = -1
        End Try

        ' The reader is closed after both the success path and the error path.
        If Not objDR Is Nothing AndAlso Not objDR.IsClosed Then
            objDR.Close()
        End If

        Return intCnt

    End Function

    ''' <summary>
    ''' Returns 1 when fncSyohn_Check finds the code for the company and store, and 2 otherwise; the
    ''' store-lock flag is not applied here.
    ''' </summary>
    Public Function fncGetJAN_Flag(ByVal intTenpo As Integer, _
                                   ByVal lngJAN As Long) As Integer

        With gobjSYOHN
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = lngJAN
        End With

        If gobjSYOHN.fncSyohn_Check() Then
            Return 1
        Else
            Return 2
        End If
    End Function

    ''' <summary>
    ''' Returns the code of a live product with the same maker, article, department, names and four
    ''' prices, 0 when none matches, or -1 on error. Text values are bound by name because
    ''' BindByName is set, and a blank text matches a blank column, which Oracle keeps as NULL.
    ''' </summary>
    Public Function fncGetSameDataJAN(ByVal udtM As clsSITZ.ClsSITZ.Data_M, _
                                      ByVal intTenpo As Integer) As Long
        Dim objDR As Oracle.DataAccess.Client.OracleDataReader
        Dim objCmd As New Oracle.DataAccess.Client.OracleCommand
        Dim strSQL As String = ""
        Dim lngJAN As Long = 0

        objCmd.BindByName = True

        strSQL = strSQL & " select CD from SYOHN"
        strSQL = strSQL & " where KAISYA = " + gintIni会社.ToString
        ' The store is used as passed, without the store-0 rule of fncGetSameJanFromSyohn; prices
        ' are written into the SQL text as decimal literals.
        strSQL = strSQL & "   and TENPO = " + intTenpo.ToString
        strSQL = strSQL & "   and MAKER = " + udtM.intMAKER.ToString

        strSQL = strSQL & "   and NVL(HINBAN, ' ') = NVL(:HINBAN, ' ')"
        objCmd.Parameters.Add("HINBAN", If(udtM.strHINBAN, ""))
        strSQL = strSQL & "   and BUMON = " + udtM.intBUMON.ToString
        strSQL = strSQL & "   and NVL(COLOR, ' ') = NVL(:COLOR, ' ')"
        objCmd.Parameters.Add("COLOR", If(udtM.strCOLONAME, ""))
        strSQL = strSQL & "   and NVL(SSIZE, ' ') = NVL(:SSIZE, ' ')"
        objCmd.Parameters.Add("SSIZE", If(udtM.strSIZENAME, ""))
        strSQL = strSQL & "   and UKIN = " + udtM.decUKIN.ToString
        strSQL = strSQL & "   and DKIN = " + udtM.decDKIN.ToString
        strSQL = strSQL & "   and UKINS = " + udtM.decUKINS.ToString
        strSQL = strSQL & "   and DKINS = " + udtM.decDKINS.ToString
        strSQL = strSQL & "   and DELDATE = 0"
        ' ROWNUM = 1 stops at the first match, so when several rows match, which code comes back
        ' is not fixed.
        strSQL = strSQL & "   and ROWNUM = 1"

        Try
            With objCmd
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With


            objDR = objCmd.ExecuteReader()
            If objDR.Read = True Then
                lngJAN = CLng(objDR(0))
            End If
            objDR.Close()
        Catch ex As Exception
            Call gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            Return -1
        Finally
            objCmd.Dispose()
        End Try

        Return lngJAN

    End Function

    '同じデータのJANを取得
    Public Function fncGetSameJanFromSyohn(ByVal udtM As clsSITZ.ClsSITZ.Data_M, _
                                           ByVal intTenpo As Integer) As Long
        ' Returns the code of a live product matching udtM in store intTenpo (store 0 under the
        ' lock), 0 when none matches, or -1 after logging a failed query. Colour and size are
        ' compared by name or by number according to gblnColorNameType and gblnSizeNameType.
        Dim objDR As Oracle.DataAccess.Client.OracleDataReader = Nothing
        Dim objCmd As New Oracle.DataAccess.Client.OracleCommand
        Dim strSQL As String = ""
        Dim lngJAN As Long = 0

        objCmd.BindByName = True

        If gintSyohnTenpoLock = 1 Then
            intTenpo = 0
        End If

        strSQL = strSQL & " select CD from SYOHN"
        strSQL = strSQL & " where KAISYA = " + gintIni会社.ToString
        strSQL = strSQL & "   and TENPO = " + intTenpo.ToString
        strSQL = strSQL & "   and MAKER = " + udtM.intMAKER.ToString

        strSQL = strSQL & "   and NVL(HINBAN, ' ') = NVL(:HINBAN, ' ')"
        objCmd.Parameters.Add("HINBAN", If(udtM.strHINBAN, ""))
        If gblnColorNameType = True Then
            ' A blank or space-only name is matched with IS NULL instead of a bound value, because
            ' Oracle keeps empty text as NULL.
            If Trim(udtM.strCOLONAME) = "" Then
                strSQL = strSQL & "   and COLOR is null"
            Else
                strSQL = strSQL & "   and COLOR = :COLOR"
                objCmd.Parameters.Add("COLOR", udtM.strCOLONAME)
            End If
        Else
            strSQL = strSQL & "   and COLONO = " & udtM.intCOLONO
        End If
        If gblnSizeNameType = True Then
            If Trim(udtM.strSIZENAME) = "" Then
                strSQL = strSQL & "   and SSIZE is null"
            Else
                strSQL = strSQL & "   and SSIZE = :SSIZE"
                objCmd.Parameters.Add("SSIZE", udtM.strSIZENAME)
            End If
        Else
            strSQL = strSQL & "   and SIZENO = " & udtM.intSIZENO
        End If

        ' When gintJan2Type is 2, the current slip's supplier and the line's department and both
        ' prices must also match.
        If gintJan2Type = 2 Then
            strSQL = strSQL & "   and SIIRE = " + gobjSITZ.mudtKey.intSIIRE.ToString
            strSQL = strSQL & "   and BUMON = " + udtM.intBUMON.ToString
            strSQL = strSQL & "   and DKIN = " + udtM.decDKIN.ToString
            strSQL = strSQL & "   and UKIN = " + udtM.decUKIN.ToString
        End If
        strSQL = strSQL & "   and DELDATE = 0"
        strSQL = strSQL & "   and ROWNUM = 1"

        Try
            With objCmd
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With

            objDR = objCmd.ExecuteReader()
            If objDR.Read = True Then
                lngJAN = CLng(objDR(0))
            End If
        Catch ex As Exception
            Call gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            lngJAN = -1
        End Try

        ' The reader is closed and the command disposed after both the success path and the error
        ' path.
        If Not objDR Is Nothing Then
            objDR.Close()
        End If
        objCmd.Dispose()

        Return lngJAN

    End Function

    ''' <summary>
    ''' Reads SSDATE, ESDATE and HKOSU of a live product in the key's store into the ByRef
    ''' arguments. The arguments are zeroed first, so a miss or an error leaves 0s. The function
    ''' returns True only when a row was read, and an error is logged.
    ''' </summary>
    Public Function fncGet_SS_ES_DATE(ByVal udtKey As clsSITZ.ClsSITZ.Data_Key, _
                                      ByVal lngJAN As Long, _
                                      ByRef intSSDATE As Integer, _
                                      ByRef intESDATE As Integer, _
                                      ByRef decHKOSU As Decimal) As Boolean

        Dim objDR As Oracle.DataAccess.Client.OracleDataReader = Nothing
        Dim objCmd As New Oracle.DataAccess.Client.OracleCommand
        Dim strSQL As String = ""
        fncGet_SS_ES_DATE = False

        strSQL = " select SSDATE, ESDATE, HKOSU from SYOHN"
        strSQL = strSQL & " where KAISYA = " & gintIni会社
        strSQL = strSQL & "   and TENPO =  " & udtKey.intTENPO
        strSQL = strSQL & "   and CD =  " & lngJAN
        strSQL = strSQL & "   and DELDATE = 0 "

        intSSDATE = 0
        intESDATE = 0
        decHKOSU = 0

        Try
            With objCmd
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With

            objDR = objCmd.ExecuteReader()
            If objDR.Read = True Then
                intSSDATE = CInt(objDR(0))
                intESDATE = CInt(objDR(1))
                decHKOSU = CDec(objDR(2))
                fncGet_SS_ES_DATE = True
            End If

        Catch ex As Exception
            Call gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
        End Try

        If Not objDR Is Nothing Then
            objDR.Close()
        End If
        objCmd.Dispose()

    End Function

    ''' <summary>
    ''' Stamps the product's change date, time, terminal and program ID, and moves its dates. SSDATE
    ''' is written only when the passed value is 0, and ESDATE only when the passed value is earlier
    ''' than the key's S_DATE. Passing -99999 as decHKOSU leaves HKOSU alone; any other value is
    ''' rounded by CInt, so 12.5 becomes 12.
    ''' </summary>
    Public Function fncUpDate_SS_ES_DATE(ByVal udtKey As clsSITZ.ClsSITZ.Data_Key, _
                                      ByVal lngJAN As Long, _
                                      ByVal intSSDATE As Integer, _
                                      ByVal intESDATE As Integer, _
                                      ByVal decHKOSU As Decimal) As Integer

        Dim strSQL As String = ""

        strSQL = " update SYOHN set"
        strSQL = strSQL & "  HENDATE = " & gobjCommDB.mintSYSDATE
        strSQL = strSQL & " ,KOSDATE = " & gobjCommDB.mintSYSDATE
        strSQL = strSQL & " ,KOSTIME = " & gobjCommDB.mintSYSDATE_Time
        strSQL = strSQL & " ,TNMTNO = " & gintIni端末
        strSQL = strSQL & " ,PGMID  = '" & gstrPGMID & "'"

        If intSSDATE = 0 Then
            strSQL = strSQL & " ,SSDATE  = " & udtKey.intS_DATE
        End If
        If intESDATE < udtKey.intS_DATE Then
            strSQL = strSQL & " ,ESDATE  = " & udtKey.intS_DATE
        End If
        If decHKOSU <> -99999 Then
            strSQL = strSQL & " ,HKOSU  = " & CStr(CInt(decHKOSU))
        End If

        strSQL = strSQL & " where KAISYA = " & gintIni会社
        strSQL = strSQL & "   and TENPO =  " & udtKey.intTENPO
        strSQL = strSQL & "   and CD =  " & lngJAN
        strSQL = strSQL & "   and DELDATE = 0 "

        ' Returns the number of live rows updated: 0 when no row with DELDATE 0 matches, -2 when
        ' the statement fails.
        Return oraWrite(strSQL)

    End Function

    'SIZEの呼び名を取得
    Public Function fncGetSIZE_NM(ByVal intMainKey As Integer, _
                                  ByVal intSIZENO As Integer) As String

        '呼名を取得
        With gobjSName
            ' Looks up other-name main key intMainKey and sub intSIZENO for the company; it
            ' returns the name when fncSname_Check finds it, otherwise an empty string.
            .mintKaisya = gintIni会社
            .mintMain = intMainKey
            .mlngSub = intSIZENO
        End With
        If gobjSName.fncSname_Check Then
            Return gobjSName.mstrSname_Name
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Called by fncGetNewJAN when a drawn value passes its layout's limit; a False result here
    ''' makes fncGetNewJAN return -2.
    ''' </summary>
    Public Function ResetLabelSEQ_999() As Boolean
        Dim blnRtn As Boolean = False
        Dim strSQL As String = ""

        'シーケンスをリセットする
        strSQL = "DROP SEQUENCE LABELSEQ_999"
        ' Success needs both statements not to fail (-2); a schema statement returns -1. If the
        ' drop succeeds and the create fails, no sequence remains. The new sequence starts at 1
        ' and cycles back to 1 after 99999.
        If oraWrite(strSQL) <> -2 Then
            strSQL = "CREATE SEQUENCE  LABELSEQ_999 MINVALUE 1 MAXVALUE 99999 CYCLE"
            If oraWrite(strSQL) <> -2 Then
                blnRtn = True
            End If
        End If

        Return blnRtn
    End Function

    ''' <summary>
    ''' Runs one statement that returns no rows on gobjCommDB's shared command and connection; here
    ''' it serves the product date updates and the label-sequence reset.
    ''' </summary>
    Public Function oraWrite(ByVal strSQL As String) As Integer

        oraWrite = 0

        Try
            ' The shared command object is reused, and its text is replaced on every call. Returns
            ' the affected row count (-1 for a schema statement), or -2 after logging the SQL under
            ' the application's product name.
            With gobjCommDB.mcmdMate
                .CommandType = CommandType.Text
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With

            oraWrite = gobjCommDB.mcmdMate.ExecuteNonQuery
        Catch ex As Exception
            gobjCommDB.psbログ出力ERR_LOG(Application.ProductName, strSQL, Nothing)
            oraWrite = -2
        End Try

        Return oraWrite

    End Function

End Module
