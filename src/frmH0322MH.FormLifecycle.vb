' Sets up and tears down the slip-entry form. The constructors share or create the database
' object, Load reads the screen definition, builds the panels and decides remote (ASP) mode, and
' Shown paints the form before subInitDB loads master indexes, layout files, staff and store
' settings and the grid template. sub画面初期化 resets the totals and, once the database is ready,
' re-enables the header fields, function keys and detail rows. mblnFkeyUse is the shared switch
' table: sub画面初期化 fills it and subFkey_Function pushes it to the function panel, so they must run
' in that order.
Imports System.Data                   'オラクル用
Imports Oracle.DataAccess.Client      'オラクル用
Imports GrapeCity.Win.MultiRow        'MultiRowバージョン２用
Imports GrapeCity.Win.MultiRow.InputMan   'MultiRow入力マン機能用（ラベル）
Imports GrapeCity.Win.MultiRow.Design     '静的メソッド用
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Data
Imports GrapeCity.ActiveReports.Extensibility.Data
Imports cls共通処理
Imports clsCommDB.clsCommDB

Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' One flag per function key, read at indexes 1 to C_MAX_Fkey; True shows the key as usable on
    ''' the function panel.
    ''' </summary>
    Private mblnFkeyUse() As Boolean = New Boolean(C_MAX_Fkey) {}           'F1～F24

    Private mctrlKey() As Control = New Control(C_MAX_項目) {}              '画面（ヘッダー部）項目の保持（利用者用の転送で使用）
    Private mint総合計額 As Integer = 0
    Private mblnDoubleAction As Boolean = False

    Private mblnModeASP As Boolean = False

    Private mintReadDenp As Integer = 0
    Private mstrNextFocus As String = ""

    Private mdecOldTax As Decimal = 0.0

    Private mintMaxGyo As Integer = 0


    ''' <summary>
    ''' Every other constructor chains here, so the designer setup and the popup style of cboKUBUN
    ''' always apply.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        cboKUBUN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    End Sub

    '引数用コンストラクタ
    Public Sub New(ByVal strArg As String)
        Me.New()
    End Sub

    Public Sub New(objCommDB As clsCommDB.mclsCommDB)
        ' Reusing the caller's database object keeps Load from creating its own.
        Me.New()
        gobjCommDB = objCommDB
    End Sub

    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)   '単独実行用
        Me.New()
        gobjCommDB = objCommDB
    End Sub

    Private Sub frmH0322MH_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim fviAsm As FileVersionInfo

        If gobjCommDB Is Nothing Then
            gobjCommDB = New clsCommDB.mclsCommDB
        End If

        ' The connection state at open time is kept so FormClosed closes only a connection that
        ' this form found closed, leaving a caller's open connection alone.
        mIniCnnState = gobjCommDB.mcnnMate.State

        genmMode = 処理Mode.新規

        ' If startup fails, End stops the whole process, not just this form.
        If fncStartMain() = False Then
            End
        End If

        subXml_画面定義_Read()
        subInit_HeadPanel()
        ' The panel is built from mblnFkeyUse before sub画面初期化 sets any flags, so the key states
        ' are pushed again later by subFkey_Function.
        subInit_FuncPanel(mblnFkeyUse)
        subSet_MrsPropaty()

        ' Any nonzero total-check setting makes the grand total editable so it can be typed in and
        ' compared.
        If gintIni合計検証 <> 0 Then txtGoukei.ReadOnly = False

        '画面初期化(True)
        sub画面初期化(True)

        'ASPは動作しないようにする為の分岐フラグ
        mblnModeASP = False

        fviAsm = FileVersionInfo.GetVersionInfo(gstrAPL_PATH + "\clsCommDB.dll")

        If Val(fviAsm.ProductVersion.Replace(".", "")) >= 2050 Then
            If gobjCommDB.gintSYS_TYPE = 1 Then
                mblnModeASP = True
            End If
        End If

    End Sub


    'Fw:11/03/02 Start===========================================
    Private Sub frmH0322MH_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Function keys and the header are drawn and the form is refreshed first, so the user sees
        ' the screen while subInitDB does the slow loading.
        Call subFkey_Function()
        CntHP.mcntHP_Disp()            'ヘッダーパネルの項目を表示
        Me.Refresh()

        Call subInitDB()

    End Sub
    'Fw:11/03/02 End=============================================


    Private Sub frmH0322MH_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'XMLの初期設定を書き込む (2012.06.29)
        '担当者を設定
        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        ' The current staff, staff level and last CSV path are written back to the XML settings
        ' before the shared shutdown routine runs.
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()
        If mIniCnnState = ConnectionState.Closed Then
            gobjCommDB.mcnnMate.Close()
        End If

    End Sub

    Private Sub subInitDB()
        Dim strMessage As String
        Dim i As Integer

        Dim strPath As String

        strPath = System.Windows.Forms.Application.StartupPath & "\Label"


        'チェック処理
        CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()


        ' An empty string means success; any other text is shown and the form closes without
        ' loading the rest.
        strMessage = fncInitDB()
        If strMessage <> "" Then
            Call MessageBox.Show(strMessage, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If

        '***** JANコード一本運用 *****
        If gintJan1Type = 1 Or gintJan1Type = 3 Then
            txtSiire.MaxLength = 3          'メーカー
            txtSiire.NnsMaxValue = 999
        ElseIf gintJan1Type = 2 Then
            txtDenp.MaxLength = 6           '伝票番号
            txtDenp.NnsMaxValue = 999999
            gintMAX仕入伝票行 = 9
        End If
        Call subMF_Index_Get_Tenpo(cboTenpo)
        Call subMF_Index_Get_Siire(cboSiire)
        Call subMF_Index_Get_Tanto(cboTanto)
        Call subMF_Index_Get_Bumon(Nothing)
        Call subMF_Index_Get_Maker(Nothing)
        '2008/06/30 Start -------------------------------------------------------------
        i = 3
        ' Each call fills the named global table from the name master, using the code held in i;
        ' the colour and size tables are loaded here only when their name-type flags are False.
        Call subMF_Index_Get_その他名(gdtb季節, i, Nothing)
        If gblnColorNameType = False Then
            i = 8
            Call subMF_Index_Get_その他名(gdtbColor, i, Nothing)
        End If
        If gblnSizeNameType = False Then
            i = 6
            Call subMF_Index_Get_その他名(gdtbSIZE, i, Nothing)
        End If

        i = 98
        Call subMF_Index_Get_その他名(gdtbCM, i, Nothing)

        '2008/06/30 End ---------------------------------------------------------------

        If mblnModeASP = True Then
            ' In ASP mode, label layouts are read from the client's C drive through the
            ' remote-desktop share rather than from the application folder.
            strPath = "\\tsclient\c\" & "MATE\Label"
        End If

        glstLayOut.Clear()
        Call SetLayoutFiles(strPath, glstLayOut)

        If mblnModeASP = False Then
            ' The printer check runs only locally, since the remote session's printers are not the
            ' ones configured.
            lblPrinter.Text = fncCheckPrinter(mXml画面定義.XmlMyPrinter.Trim())
        End If

        Call subTANTO_Get(False)
        CntHP.mcntHP_NAME(8) = glngIni担当者.ToString
        ' subTANTO_Get is re-run for as long as header slot 8 holds a staff code of zero or less.
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            Call subTANTO_Get(False)
        Loop
        CntHP.mcntHP_Disp()


        '画面初期化(False)
        sub画面初期化(False)
        pnlKey.Enabled = True

        ' 99999 means the store is not fixed, and the own store is shown. Otherwise the fixed store
        ' is shown and the store fields are locked.
        If gintIni処理店舗 <> C_本部店舗 Then
            txtTenpo.Text = gintIni処理店舗.ToString
            txtTenpo.Enabled = False
            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
            cboTenpo.Enabled = False
            lblTenpoCD.Enabled = False
        Else
            txtTenpo.Text = gintIni店舗.ToString
            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
        End If

        '***** 来荷数入力タイプ数量小数桁 *****
        '***** 来荷数入力タイプ原価小数桁 *****
        '***** DisableTab項目             *****
        If gbln数量小数桁 Or gbln原価小数桁 Or _
           gintTabOrder > 0 Or gintTagDisable = 2 Then

            ' A new template replaces the designer one only when one of these options is on;
            ' otherwise the grid keeps its default columns.
            Dim objT As Template_F0322MH
            objT = New Template_F0322MH

            If gbln数量小数桁 Then
                objT.KOSU.DecimalPlaces = 2
            End If
            If gbln原価小数桁 Then
                objT.DKIN.DecimalPlaces = 2
            End If
            If gintJan1Type = 3 Then
                objT.MAKER.Maximum = 999
            End If
            ' Order type 1 skips the JAN and descriptive columns and moves BUMON and HINBAN to tab
            ' positions 2 and 3.
            If gintTabOrder = 1 Then

                With objT
                    .JAN.TabStop = False
                    .BUMON.TabIndex = 2
                    .HINBAN.TabIndex = 3
                    .JAN_NM.TabStop = False
                    .COLOR.TabStop = False
                    .SIZE.TabStop = False
                    .TEIKA.TabStop = False
                    .UKINS.TabStop = False
                    .KISETU.TabStop = False
                    .MAISU.TabStop = False
                End With

            End If
            If gintTagDisable = 2 Then
                With objT
                    .TAG.TabStop = False
                    .MAISU.TabStop = False
                End With
            End If
            mrsMeisai.Template = objT
        End If


        '画面定義にメーカーの値がある場合にはそれを優先とする
        If Not mXml画面定義.XmlMAKER Is Nothing Then
            ' Header cell 10 takes the maker value from the screen definition whenever one is
            ' present.
            mrsMeisai.ColumnHeaders(0).Cells(10).Value = mXml画面定義.XmlMAKER
        End If

        cboKUBUN.Focus()
        mblnChk_Cancel = False              '0:ｷｬﾝｾﾙ可 1:ｷｬﾝｾﾙ不可


        Me.Refresh()

    End Sub

    Private Sub subFkey_Function()
        Dim intI As Integer



        ' Copies each flag into the panel before redrawing it in mode 1; the flags have no visible
        ' effect until this runs.
        For intI = 1 To C_MAX_Fkey

            CntFP.mcntFPintF_FUNC(intI) = mblnFkeyUse(intI)

        Next

        CntFP.cntsubFP_Disp(1)            'ファンクション項目の設定


    End Sub
    ''' <summary>
    ''' True is used at load before the database is ready; False is used after it, and also
    ''' re-enables the controls, keys and rows that processing may have locked.
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)
        mblnChk_Cancel = True               '0:ｷｬﾝｾﾙ可 1:ｷｬﾝｾﾙ不可

        '★ 画面初期化 ★
        Call subInit_KeyControl(blnKeyInit)


        With Me

            txtUnsou.Text = "0"
            txtUnsou.Enabled = False

            lblTkosu.Text = "0"
            txtGoukei.Text = "0"
            lblTDkei.Text = "0"
            lblTUkei.Text = "0"
            txtTAX.Text = "0"
            txtTAX.Enabled = False

        End With

        Call sub処理区分画面設定(genmMode)              '処理区分画面設定(処理確認)

        If blnKeyInit = False Then

            With Me

                If .pnlKey.Enabled = False Then
                    .pnlKey.Enabled = True
                End If

                ' Store fields are re-enabled only in head-office mode, so a fixed store stays
                ' locked.
                If gintIni処理店舗 = C_本部店舗 Then
                    If .txtTenpo.Enabled = False Then
                        .txtTenpo.Enabled = True
                    End If
                    If .cboTenpo.Enabled = False Then
                        .cboTenpo.Enabled = True
                    End If
                End If

                If .cboKUBUN.Enabled = False Then
                    .cboKUBUN.Enabled = True
                End If

                If .txtSiire.Enabled = False Then
                    .txtSiire.Enabled = True
                End If
                If .cboSiire.Enabled = False Then
                    .cboSiire.Enabled = True
                End If

                If .chkItaku.Enabled = False Then
                    .chkItaku.Enabled = True
                End If

                If .txtSDate.Enabled = False Then
                    .txtSDate.Enabled = True
                End If

                If .txtDDate.Enabled = False Then
                    .txtDDate.Enabled = True
                End If

                If .txtDenp.Enabled = False Then
                    .txtDenp.Enabled = True
                End If

                .lblTenpoNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblSiireNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblTantoNM.BackColor = Color.FromArgb(192, 255, 255)

            End With

            '1 印刷済み仮データ取消
            '3 全取消
            '6 仕入入力
            '7 伝票登録
            '8 エクセル取込
            '11 伝票検索

            mblnFkeyUse(F終了) = True
            mblnFkeyUse(F中止) = True
            mblnFkeyUse(F新規) = True
            mblnFkeyUse(F変更) = True
            mblnFkeyUse(F削除) = True
            mblnFkeyUse(F印刷) = True
            mblnFkeyUse(F検索) = True
            '13 発注書作成
            mblnFkeyUse(F実行) = False
            mblnFkeyUse(F担当) = True
            '17 設定
            mblnFkeyUse(F設定) = True
            mblnFkeyUse(Fフリー) = False

            subFkey_Function()

            If 0 < mrsMeisai.RowCount Then
                mrsMeisai.RowCount = 0
            End If

            ' Both arrays are rebuilt with indexes 0 to 5, which drops any earlier slip data along
            ' with the remembered tax.
            ReDim gudtMeisai(5)
            ReDim gudtIniValue(5)
            mdecOldTax = 0

        End If


        If gblnUse = False Then
            lblTDkei.ForeColor = Color.White
            lblTDkei.Refresh()
        End If

        ' Focus target, double-action guard and row count are reset in both modes, so each new
        ' slip starts clean.
        mstrNextFocus = ""
        mblnChk_Cancel = False
        mblnDoubleAction = False
        mintMaxGyo = 0

    End Sub

    Private Sub frmH0322MH_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.ShiftKey
                ' The panel switches to mode 2 while Shift is held, and KeyUp restores mode 1 when
                ' it is released.
                Call CntFP.cntsubFP_Disp(2)
            Case Keys.F1 To Keys.F24
                ' Keys.F1 is 0x70, so subtracting 0x6F maps F1 to 1 and F24 to 24, matching the
                ' mblnFkeyUse indexes.
                Call CntFP.cntFkey_Down_Chk(e.KeyCode - &H6F)
            Case Keys.Up
                If Me.ActiveControl IsNot mrsMeisai AndAlso Me.ActiveControl IsNot cboKUBUN Then
                    ' The flag is True only while the backward move runs and is cleared right
                    ' after, whether or not the move took place.
                    mblnFlgUpKey = True
                    Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                End If
                mblnFlgUpKey = False
            Case Keys.Down
                ' The grid, the category box and the slip number field handle Down themselves, so
                ' the form does not move focus from them.
                If Me.ActiveControl IsNot mrsMeisai AndAlso Me.ActiveControl IsNot cboKUBUN AndAlso Me.ActiveControl IsNot txtDenp Then
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If

            Case Keys.PageUp
            Case Keys.PageDown
            Case Else
        End Select
    End Sub

    Private Sub frmH0322MH_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            Call CntFP.cntsubFP_Disp(1)
        End If
    End Sub

    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        ' False restores normal exit checks; True with end, stop or staff turns off the text box
        ' exit check and blocks cancel, so leaving a field through these keys skips validation.
        If e = False Then
            mblnChk_Cancel = False         '0:ｷｬﾝｾﾙ可 1:ｷｬﾝｾﾙ不可
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        Else
            Select Case intI
                Case F終了, F中止, F担当
                    NnsTextBox.NnsTextBox.NnsExitCheckSh = False
                    mblnChk_Cancel = True          '0:ｷｬﾝｾﾙ可 1:ｷｬﾝｾﾙ不可


                Case F実行

            End Select
        End If
    End Sub


End Class
