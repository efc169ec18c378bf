' Sets up this form's header panel, function-key panel and MultiRow detail grid, loads a
' screen-definition XML file into per-field attributes, and handles the header fields' key and
' validation events. Loading runs in this order: subXml_画面定義_Read deserializes the file into
' mXml画面定義, subXml_to_項目Data splits each comma-separated field string into a gudt項目 entry, and
' sub画面項目セット処理 uses those entries to set visibility and tab order on the controls.
' subInit_HeadPanel reads the title from mXml画面定義, so the definition has to be loaded before it
' runs. The event handlers share the tax and supplier globals, lblSOUGAKU and the mblnChk_Cancel
' flag, and the slip-number Enter handler is where new, change or delete mode begins.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0322MH
    Inherits Form

#Region "初期設定処理"
    ''' <summary>
    ''' ヘッダーパネル初期セット処理（項目は可変）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subInit_HeadPanel()

        ' mcntHP_Init runs before the name slots are filled. Slots 0 to 2 hold the title, program
        ' ID and version, and slots 3 to 8 hold caption and value pairs for store, terminal and
        ' staff taken from the ini globals.
        With CntHP
            Call .mcntHP_Init()

            'タイトル
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle   'タイトル
            .mcntHP_NAME(1) = gstrPGMID                'PGID
            .mcntHP_NAME(2) = "Ver " & Me.ProductVersion   'VERSION
            '基本項目
            .mcntHP_NAME(3) = "店舗番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_NAME(8) = glngIni担当者.ToString
        End With
        ' With ControlBox off the window has no title-bar close button. KeyPreview lets the form
        ' see key events before the focused control does.
        With Me                                             ' 画面のプロパティーセット
            .MaximizeBox = False                            ' 最大化釦表示なし
            .MinimizeBox = False                            ' 最小化釦表示なし
            .ControlBox = False                             ' 閉じる釦表示なし

            .StartPosition = FormStartPosition.CenterScreen ' 画面中央表示
            .KeyPreview = True                              ' キーで移動
            .Text = " "                                     ' MDI子画面Text
            .FormBorderStyle = FormBorderStyle.Fixed3D

            .lblPrnTitle.BorderStyle = BorderStyle.None     ' ポインタ移動時の枠
            .lblPrinter.BorderStyle = BorderStyle.None      ' ポインタ移動時の枠
            .lbl処理区分.BorderStyle = BorderStyle.None      ' ポインタ移動時の枠
        End With

        '******************************
        ' ヘッダーパネル キーコントロール
        '******************************
        With Me
            ' Each header control gets its KeyCtrl index in Tag, and is also stored in mctrlKey at
            ' that index. A field can then be found both ways: from the control to its index, and
            ' from the index to the control. Both lists must be kept in step when a field is
            ' added.
            .cboKUBUN.Tag = KeyCtrl.区分
            .chkItaku.Tag = KeyCtrl.委託仕入
            .chkPrint.Tag = KeyCtrl.伝票印刷
            .txtTenpo.Tag = KeyCtrl.店舗
            .txtSiire.Tag = KeyCtrl.仕入先
            .txtBiko.Tag = KeyCtrl.備考
            .txtTanto.Tag = KeyCtrl.担当者
            .txtSDate.Tag = KeyCtrl.処理日付
            .txtDDate.Tag = KeyCtrl.伝票日付
            .txtDenp.Tag = KeyCtrl.伝票番号
            .txtH_Denp.Tag = KeyCtrl.発注伝番

            .mctrlKey(KeyCtrl.区分) = .cboKUBUN
            .mctrlKey(KeyCtrl.委託仕入) = .chkItaku
            .mctrlKey(KeyCtrl.伝票印刷) = .chkPrint
            .mctrlKey(KeyCtrl.店舗) = .txtTenpo
            .mctrlKey(KeyCtrl.仕入先) = .txtSiire
            .mctrlKey(KeyCtrl.備考) = .txtBiko
            .mctrlKey(KeyCtrl.担当者) = .txtTanto
            .mctrlKey(KeyCtrl.処理日付) = .txtSDate
            .mctrlKey(KeyCtrl.伝票日付) = .txtDDate
            .mctrlKey(KeyCtrl.伝票番号) = .txtDenp
            .mctrlKey(KeyCtrl.発注伝番) = .txtH_Denp
        End With

    End Sub

    ''' <summary>
    ''' ファンクションパネル設定
    ''' </summary>
    ''' <param name="blnFkeyUse"></param>
    ''' <remarks></remarks>
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)

        Dim pintLoopCnt As Integer

        ' mcntFP_Init runs first, and the key settings that follow overwrite whatever it sets up.
        With CntFP
            Call .mcntFP_Init()

            'Fｷｰ表示(共通)
            .mcntFPintF_FUNC(0) = True
            ' Among the common keys only F終了 is flagged True; F中止 through F実行 all start False.
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black
            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red
            .mcntFPintF_FUNC(Fフリー) = False
            .mcntFPstrL_NAME(Fフリー) = "F5"
            .mcntFPstrB_NAME(Fフリー) = ""
            .mcntFPcolBColor(Fフリー) = gcolBフリー     'フリー
            .mcntFPcolFColor(Fフリー) = gcolFフリー     'フリー
            .mcntFPintF_FUNC(F新規) = False
            .mcntFPstrL_NAME(F新規) = "F6"
            .mcntFPstrB_NAME(F新規) = "新規"
            .mcntFPcolBColor(F新規) = gcolB新規    '新規
            .mcntFPcolFColor(F新規) = gcolF新規    '新規
            .mcntFPintF_FUNC(F変更) = False
            .mcntFPstrL_NAME(F変更) = "F7"
            .mcntFPstrB_NAME(F変更) = "変更"
            .mcntFPcolBColor(F変更) = gcolB変更    '変更
            .mcntFPcolFColor(F変更) = gcolF変更    '変更
            .mcntFPintF_FUNC(F削除) = False
            .mcntFPstrL_NAME(F削除) = "F8"
            .mcntFPstrB_NAME(F削除) = "削除"
            .mcntFPcolBColor(F削除) = gcolB削除    '削除
            .mcntFPcolFColor(F削除) = gcolF削除    '削除
            .mcntFPintF_FUNC(F印刷) = False
            .mcntFPstrL_NAME(F印刷) = "F9"
            .mcntFPstrB_NAME(F印刷) = "印刷"
            .mcntFPcolBColor(F印刷) = gcolB印字
            .mcntFPcolFColor(F印刷) = gcolF印字
            .mcntFPintF_FUNC(F検索) = False
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray            '検索
            .mcntFPcolFColor(F検索) = Color.Black            '検索
            .mcntFPintF_FUNC(F実行) = False
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = Color.WhiteSmoke            '実行
            .mcntFPcolFColor(F実行) = Color.DarkGreen            '実行
            '共通以外は外から設定
            '仕入用(最大１５行まで)
            .mcntFPintF_FUNC(F担当) = True
            .mcntFPstrL_NAME(F担当) = "F1 "
            .mcntFPstrB_NAME(F担当) = "担当者"
            .mcntFPcolBColor(F担当) = Color.LightGray            '担当者
            .mcntFPcolFColor(F担当) = Color.Black            '担当者
            .mcntFPintF_FUNC(F印刷ｸﾘｱ) = True
            .mcntFPstrL_NAME(F印刷ｸﾘｱ) = "F3 "
            .mcntFPstrB_NAME(F印刷ｸﾘｱ) = "印刷ｸﾘｱ"
            .mcntFPcolBColor(F印刷ｸﾘｱ) = Color.LightPink
            .mcntFPcolFColor(F印刷ｸﾘｱ) = Color.Red
            .mcntFPintF_FUNC(F設定) = True
            .mcntFPstrL_NAME(F設定) = "F5 "
            .mcntFPstrB_NAME(F設定) = "設定"
            .mcntFPcolBColor(F設定) = Color.LightGray            '設定
            .mcntFPcolFColor(F設定) = Color.Black            '設定

            ' Copies flags 1 to C_MAX_Fkey into the caller's array, so that array needs an upper
            ' bound of at least C_MAX_Fkey or the copy throws.
            For pintLoopCnt = 1 To C_MAX_Fkey
                blnFkeyUse(pintLoopCnt) = .mcntFPintF_FUNC(pintLoopCnt)
            Next
        End With

    End Sub

    ''' <summary>
    ''' MultiRowのプロパティをセットする。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subSet_MrsPropaty()

        With mrsMeisai
            ' 代替色
            .AlternatingRowsDefaultCellStyle.GradientColors = {Color.FromArgb(192, 255, 255), Color.FromArgb(192, 255, 255)}
            .AlternatingRowsDefaultCellStyle.GradientDirection = GradientDirection.Center
            .AlternatingRowsDefaultCellStyle.GradientStyle = GradientStyle.Vertical

            '改行無効
            .ShortcutKeyManager.Register(SelectionActions.MoveToNextCell, Keys.Enter)

            .EditMode = EditMode.EditOnKeystrokeOrShortcutKey
            '明細行の追加削除はマルチロー内での操作はとりあえずOFF
            .AllowUserToAddRows = False

        End With

    End Sub

    ''' <summary>
    ''' 画面定義読込＆発注・仕入切替処理
    ''' ヘッダ内容を読込、明細の項目定義読込し
    ''' 画面をセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subXml_画面定義_Read()
        ' The folder and the file name are joined directly with no separator added, so
        ' gstrAPL_PATH must already end with one.
        Dim strファイル名 As String = gstrAPL_PATH & C_FILE_MyXML
        Dim XmlSer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))
        Dim objRead As System.IO.StreamReader = Nothing

        Try
            ' Encoding.Default reads the file in the system's ANSI code page, so the XML must be
            ' saved in that encoding.
            objRead = New System.IO.StreamReader(strファイル名, System.Text.Encoding.Default)
            ' XMLファイルを読み込み逆シリアル化
            mXml画面定義 = CType(XmlSer.Deserialize(objRead), XmlData)
            objRead.Close()

            'xmlデータを画面用定義データに読み込み
            Call subXml_to_項目Data()
            ' 画面項目セット処理
            Call sub画面項目セット処理()

        Catch ex As Exception
            ' Also reached when the file cannot be opened, so there may be no reader, and when field
            ' conversion or screen setup fails after a good deserialize, so the reader may already
            ' be closed. Closing it again does nothing.
            If objRead IsNot Nothing Then objRead.Close()
            Dim strMSG As String

            strMSG = "運用設定情報の取得エラー" & vbCrLf & "プログラムを終了します"

            ' Every failure in reading, converting or applying the definition ends up here, and
            ' the End statement then stops the whole program.
            Call MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End Try
    End Sub

    ''' <summary>
    '''  XML形式データを画面項目用寸法変更用オブジェクトへ読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subXml_to_項目Data()
        Dim strData() As String

        ' Entries 0 and 1 hold the title and the printer name. The field entries that follow are
        ' indexed by KeyCtrl values.
        gudt項目(0).strName = mXml画面定義.XmlTitle
        gudt項目(1).strName = mXml画面定義.XmlMyPrinter

        '配列データ分解
        strData = Split(mXml画面定義.Xml区分, ",")
        '項目属性データ設定
        Call sub各項目定義変換処理(strData, KeyCtrl.区分)
        strData = Split(mXml画面定義.Xml委託仕入, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.委託仕入)
        strData = Split(mXml画面定義.Xml伝票印刷, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.伝票印刷)
        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.店舗)
        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.仕入先)
        strData = Split(mXml画面定義.Xml備考, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.備考)
        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.担当者)
        strData = Split(mXml画面定義.Xml処理日付, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.処理日付)
        strData = Split(mXml画面定義.Xml伝票日付, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.伝票日付)
        strData = Split(mXml画面定義.Xml伝票番号, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.伝票番号)
        strData = Split(mXml画面定義.Xml発注伝番, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.発注伝番)

    End Sub

    ''' <summary>
    ''' Fewer than nine parts throws an index error, and a non-numeric part 1 to 5 makes CInt throw.
    ''' Both land in the Catch of subXml_画面定義_Read, which ends the program.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt項目(intI)
            ' The name is stored untrimmed here; it is trimmed only when copied to the caption
            ' label.
            .strName = strData(0)
            .intLevel = CInt(strData(1))
            .intInit = CInt(strData(2))         '通常
            .intIndex = CInt(strData(3))
            .intTabStop = CInt(strData(4))
            .intFocus = CInt(strData(5))
            ' strNewSet and strMemo1 lose spaces at both ends, but strMemo2 loses only trailing
            ' spaces, so its leading spaces are kept.
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim.TrimEnd   'VBのtrimはNullは対象外
            .strMemo2 = strData(8).TrimEnd
        End With
    End Sub

    ''' <summary>
    ''' 項目名、テキスト、コメントセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sub画面項目セット処理()

        ' Each call passes a KeyCtrl index, the caption label, the input control and an optional
        ' name label. Nothing is passed where a field has no separate caption label.
        With Me
            '2   : 区分
            subSet画面項目属性(KeyCtrl.区分,
                          .lbl区分,
                          .cboKUBUN)
            '3   : 委託仕入
            subSet画面項目属性(KeyCtrl.委託仕入,
                          Nothing,
                          .chkItaku)
            '4   : 伝票印刷
            subSet画面項目属性(KeyCtrl.伝票印刷,
                          Nothing,
                          .chkPrint)

            '5   : 店舗コード
            subSet画面項目属性(KeyCtrl.店舗,
                          .lblTenpoCD,
                          .txtTenpo,
                          .lblTenpoNM)
            '6   : 仕入先コード
            subSet画面項目属性(KeyCtrl.仕入先,
                          .lblSiireCD,
                          .txtSiire,
                          .lblSiireNM)
            '7   : 備考
            subSet画面項目属性(KeyCtrl.備考,
                          .lblBiko,
                          .txtBiko)
            '8   : 担当者
            subSet画面項目属性(KeyCtrl.担当者,
                          .lblTantoCD,
                          .txtTanto,
                          .lblTantoNM)
            '9   : 処理日付
            subSet画面項目属性(KeyCtrl.処理日付,
                          .lblSDate,
                          .txtSDate)
            '10  : 伝票日付
            subSet画面項目属性(KeyCtrl.伝票日付,
                          .lblDDate,
                          .txtDDate)
            '11  : 伝票№
            subSet画面項目属性(KeyCtrl.伝票番号,
                          .lblDenp,
                          .txtDenp)
            '12  : H/M伝票№
            subSet画面項目属性(KeyCtrl.発注伝番,
                          .lblH_Denp,
                          .txtH_Denp)
        End With
    End Sub

    ''' <summary>
    ''' 項目の寸法とコントロールタグをセット
    ''' </summary>
    ''' <param name="intI">項目配列添数</param>
    ''' <param name="lbl項目名">項目名ラベルコントロール</param>
    ''' <param name="NnsTxt">接続テキストコントロール</param>
    ''' <param name="lblコメント"></param>
    ''' <remarks></remarks>
    Private Sub subSet画面項目属性(ByVal intI As Integer, ByVal lbl項目名 As Label, ByVal NnsTxt As Control, Optional lblコメント As Label = Nothing)

        ' Every control is hidden first and is shown again only when intLevel is above zero. A
        ' field with level 0 or below therefore stays hidden, and its TabIndex and TabStop are
        ' left untouched.
        If lbl項目名 IsNot Nothing Then
            lbl項目名.Visible = False
        End If
        NnsTxt.Visible = False
        If lblコメント IsNot Nothing Then
            lblコメント.Visible = False
        End If
        With gudt項目(intI)
            If .intLevel > 0 Then
                '項目名ラベル
                If lbl項目名 IsNot Nothing Then
                    lbl項目名.Visible = True
                End If
                NnsTxt.Visible = True
                If lbl項目名 IsNot Nothing Then
                    lbl項目名.Text = Trim(.strName)
                End If

                ' TabIndex comes from the definition, and SelectNextControl follows it. TabStop is
                ' on for any nonzero value, for example 1 or -1.
                NnsTxt.TabIndex = .intIndex                             'Tabindex
                NnsTxt.TabStop = (.intTabStop <> 0)  'TabStop

                If lblコメント IsNot Nothing Then
                    lblコメント.Visible = True              'コメント
                End If
                ' lblSOUGAKU is made visible whenever the supplier field is visible. It is not
                ' hidden at the top of this method, so otherwise it keeps its current visibility.
                If intI = KeyCtrl.仕入先 Then
                    lblSOUGAKU.Visible = True              'コメント
                End If
            End If
        End With

    End Sub
#End Region

#Region "通常動作処理"
    '*****************************************************************
    '区分変更時処理
    '*****************************************************************
    Private Sub cboKUBUN_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboKUBUN.SelectedIndexChanged
        Dim intKBN As Integer

        ' Indexes 1 and 3 turn the combo red and disable txtH_Denp. Index 0 re-enables it. Any
        ' other index, including -1 for no selection, only resets the colours, so going from 1 to
        ' 2 leaves txtH_Denp disabled.
        If cboKUBUN.SelectedIndex = 1 OrElse cboKUBUN.SelectedIndex = 3 Then     '返品
            intKBN = 1
        Else
            intKBN = 0
        End If

        If intKBN <> 0 Then
            cboKUBUN.ForeColor = Color.White
            cboKUBUN.BackColor = Color.Red
            txtH_Denp.Enabled = False
        Else
            cboKUBUN.ForeColor = Color.Black
            cboKUBUN.BackColor = Color.White
            If cboKUBUN.SelectedIndex = 0 Then          '通常仕入
                txtH_Denp.Enabled = True
            End If
        End If

    End Sub

    '*****************************************************************
    'KeyDown
    '*****************************************************************
    Private Sub subNextCtrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
                cboKUBUN.KeyDown,
                chkItaku.KeyDown,
                chkPrint.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' The arguments move forward through tab-stop controls only, include nested
                ' containers and wrap at the end. The order comes from the TabIndex values set
                ' from the definition.
                Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End Select
    End Sub

    '*****************************************************************
    '発注伝番 KeyDown()
    '*****************************************************************
    Private Sub txtH_Denp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtH_Denp.KeyDown
        Dim pintS_DATE As Integer ' 発注伝票の処理日付（0 = 指定なし）
        Dim pstr処理連番 As String = ""

        pintS_DATE = 0

        Select Case e.KeyCode
            Case Keys.Enter
                '発注伝番なし
                If txtH_Denp.Text = "" OrElse txtH_Denp.Text = "0" Then
                    If txtTenpo.Enabled = True Then
                        txtTenpo.Focus()
                    Else
                        txtSiire.Focus()
                    End If
                Else
                    '発注伝票あり
                    If fncGet_1発注伝票(pintS_DATE, fncCheck_CInt(txtTenpo.Text)) = True Then
                        Call subDisp_1発注伝票()
                    End If
                End If
        End Select
    End Sub

    Private Sub txtDenp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenp.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                '処理モード
                If txtDenp.Text = "" And Not (gbln開成商事) Then
                    gobjCommDB.pfcGetSirtzSEQ_999()
                    txtDenp.Text = gobjCommDB.mintSirtzSEQ_999.ToString
                    txtDenp.Refresh()
                End If
                '現データ取得
                If fncCheck_HeddaKeyValue() = False Then Exit Sub

                'データの有無
                If genmMode = 処理Mode.新規 AndAlso 0 < fncGetDenpCount(True) Then
                    Call MessageBox.Show("既にこの伝票はあります。 処理を中止します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    txtUnsou.Enabled = True
                    ' The tax box is enabled only when gintTAXKUBN is above zero and the supplier
                    ' is not marked 内税. For example, TAXKUBN 1 with the label showing 内税 leaves it
                    ' disabled. fncGetSiireInfo uses the same rule.
                    If 0 < gintTAXKUBN And lblSOUGAKU.Text = "" Then
                        txtTAX.Enabled = True
                    Else
                        txtTAX.Enabled = False
                    End If
                    Select Case genmMode
                        Case 処理Mode.新規
                            '区分等は変更不可に（明細での処理なので共通関数が使えない
                            Call sub処理区分Fkey設定(genmMode)
                            'modeによらない
                            With Me
                                ' Once a new slip starts, the key header fields are locked so they
                                ' cannot change under the detail rows.
                                .cboKUBUN.Enabled = False
                                .txtTenpo.Enabled = False
                                .cboTenpo.Enabled = False
                                .txtSiire.Enabled = False
                                .cboSiire.Enabled = False

                                .chkItaku.Enabled = False
                            End With

                            If mrsMeisai.RowCount = 0 Then
                                ' While this flag is True, both date-lock checks return False, so
                                ' no lock message appears while the first row is created and the
                                ' cursor placed. It is cleared again below whether or not a row
                                ' was added.
                                mblnChk_Cancel = True
                                mrsMeisai.RowCount = 1

                                'Ctrl KEY 発注基準順 or 品番順
                                If gintTabOrder = 1 Then
                                    mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(0, "MAKER")
                                Else
                                    SelectionActions.MoveToFirstCell.Execute(mrsMeisai)
                                End If
                            End If
                            mblnChk_Cancel = False
                            mrsMeisai.Focus()

                        Case 処理Mode.変更, 処理Mode.削除
                            ' The existing slip is loaded only when the grid is empty. If rows are
                            ' already there, focus simply moves to the grid.
                            If mrsMeisai.RowCount = 0 Then
                                If fncGet_1仕入伝票(gbln開成商事) = True Then
                                    Call sub表示_1仕入伝票()
                                End If
                            Else
                                mrsMeisai.Focus()
                            End If
                    End Select
                End If

        End Select
    End Sub

    '*****************************************************************
    '店舗      Validated
    '*****************************************************************
    Private Sub txtTenpo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo.Validated
        ' The store code is looked up in gdtbTENPO by its number, and the result is repainted at
        ' once.
        lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
        lblTenpoNM.Refresh()
    End Sub

    ''' <summary>
    ''' Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSiire_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSiire.Validated
        ' On a failed lookup the name shows 未登録 and the 内税 label is cleared. The tax and rounding
        ' globals keep the values from the last successful lookup.
        If Not fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) Then
            lblSiireNM.Text = "未登録"
            lblSOUGAKU.Text = ""
        End If
    End Sub

    '*****************************************************************
    '担当者       Validated
    '*****************************************************************
    Private Sub txtTanto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTanto.Validated
        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
        lblTantoNM.Refresh()
    End Sub

    ''' <summary>
    ''' 処理日付
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>入力日付の月桁数、伝票日付連動（確認後）のチェック処理を追加 </remarks>
    Private Sub txtSDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate.Validated
        Dim dtmToday As Date
        Dim dtmStart As Date
        Dim dtmEnd As Date
        Dim dtmInput As Date
        Dim pstrMsg As String

        ' If the lock check fails, focus goes back to the box, but the month-range check below
        ' still runs.
        If CheckLockSDate() Then '処理日付ロックチェック
            txtSDate.Focus()
        End If

        ' A gintCheckSDATE of 0 turns the range check off. With 3, an input four months back
        ' triggers the warning and one month ahead passes. The warning only informs; the value is
        ' kept.
        If gintCheckSDATE > 0 AndAlso IsDate(txtSDate.Text) = True Then
            '月数から年月日内入力
            dtmToday = Today
            dtmStart = dtmToday.AddMonths(-1 * gintCheckSDATE)
            dtmToday = Today
            dtmEnd = dtmToday.AddMonths(gintCheckSDATE)
            dtmInput = CDate(txtSDate.Text)

            If dtmInput < dtmStart Or dtmEnd < dtmInput Then
                ' StrConv with Wide turns the month count into full-width digits for the message.
                pstrMsg = "入力の処理日付が本日より " & StrConv(gintCheckSDATE.ToString, VbStrConv.Wide) & "ヶ月以上違います" & vbCrLf & vbCrLf &
                          "                ご確認ください"

                Call MessageBox.Show(pstrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 処理日付（txtSDate）の入力値チェック
    ''' </summary>
    ''' <returns>True:入力エラー</returns>
    ''' <remarks></remarks>
    Private Function CheckLockSDate() As Boolean
        'ロックをかける設定ISTRUE,ロック値が0：ロック無し）
        If gblnEnableLockDate_SDate = True And 0 < gintLockDate AndAlso mblnChk_Cancel = False Then

            '（カーソルはtxtSDate
            If fncCheck_CInt(txtSDate.Text) < fncCheck_CInt(gstrUnLockFrom) Or
               fncCheck_CInt(txtSDate.Text) > fncCheck_CInt(gstrUnLockTo) Then
                ' The input and both bounds go through fncCheck_CInt and are compared as integers,
                ' so they must share one numeric form for the order to hold. A value equal to
                ' either bound passes.
                Call MessageBox.Show("仕入ロック日 " & gstrUnLockFrom & " ～ " & gstrUnLockTo & "以外は入力出来ません",
                                     "確認",
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Exclamation)
                '入力不可
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' 伝票日付
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>入力日付の月桁数チェック処理を追加 </remarks>
    Private Sub txtDDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate.Validated
        Dim dtmToday As Date
        Dim dtmStart As Date
        Dim dtmEnd As Date
        Dim dtmInput As Date
        Dim pstrMsg As String

        ' Works the same way as the processing date, but uses the slip-date enable flag and
        ' gintCheckDDATE. It shares gintLockDate and the unlock range with the processing date.
        If CheckLockDDate() Then                        '伝票日付ロックチェック
            txtDDate.Focus()
        End If

        If gintCheckDDATE > 0 AndAlso IsDate(txtDDate.Text) = True Then
            '月数から年月日内入力
            dtmToday = Today
            dtmStart = dtmToday.AddMonths(-1 * gintCheckDDATE)
            dtmToday = Today
            dtmEnd = dtmToday.AddMonths(gintCheckDDATE)
            dtmInput = CDate(txtDDate.Text)

            If dtmInput < dtmStart Or dtmEnd < dtmInput Then
                pstrMsg = "入力の伝票日付が本日より " & StrConv(gintCheckDDATE.ToString, VbStrConv.Wide) & "ヶ月以上違います" & vbCrLf & vbCrLf &
                          "                ご確認ください"

                Call MessageBox.Show(pstrMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the slip date is outside the unlock range, after showing the message;
    ''' otherwise returns False.
    ''' </summary>
    Private Function CheckLockDDate() As Boolean

        'ロックをかける設定ISTRUE,ロック値が0：ロック無し）
        If gblnEnableLockDate_DDate = True And 0 < gintLockDate AndAlso mblnChk_Cancel = False Then

            '（カーソルはtxtDDate
            If fncCheck_CInt(txtDDate.Text) < fncCheck_CInt(gstrUnLockFrom) Or
               fncCheck_CInt(txtDDate.Text) > fncCheck_CInt(gstrUnLockTo) Then
                Call MessageBox.Show("仕入ロック日 " & gstrUnLockFrom & " ～ " & gstrUnLockTo & "以外は入力出来ません",
                                     "確認",
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Exclamation)
                '入力不可
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' 仕入先情報を取得
    ''' </summary>
    ''' <param name="intSiire"></param>
    ''' <remarks></remarks>
    Private Function fncGetSiireInfo(ByVal intSiire As Integer) As Boolean
        Dim blnOK As Boolean = False
        Dim pstrNAME As String = ""
        Dim pstrKIND As String = ""

        ' A fresh one-element array is built on each call, keyed by the ini company and the
        ' supplier code, before the lookup runs.
        gobjSiire.mudtSIIRE = New clsSIIRE.mclsSIIRE.Data(0) {}

        gobjSiire.mudtSIIRE(0).mintKAISYA = gintIni会社
        gobjSiire.mudtSIIRE(0).mintCD = intSiire
        ' 基本情報を取得
        blnOK = gobjSiire.fnc仕入先_get()

        If blnOK = True Then
            lblSiireNM.Text = gobjSiire.mudtSIIRE(0).mstrNM.TrimEnd
            lblSOUGAKU.Text = ""
            ' Only a SOUGAKU value of 1 sets 内税; any other value leaves the label empty.
            If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
                lblSOUGAKU.Text = "内税"
            End If
            ' The tax, order and rounding globals change only when the lookup succeeds.
            gintTAXKUBN = gobjSiire.mudtSIIRE(0).mintTAXKUBN
            gintTAXCOMP = gobjSiire.mudtSIIRE(0).mintTAXCOMP
            gint発注区分 = gobjSiire.mudtSIIRE(0).mintHAKUBN
            gint発注方法 = gobjSiire.mudtSIIRE(0).mintHAHOU
            gintRound原価 = gobjSiire.mudtSIIRE(0).mintDKEI_COMP
            gintRound売価 = gobjSiire.mudtSIIRE(0).mintUKEI_COMP
        End If

        ' This runs even when the lookup fails, and it is then based on the globals and label text
        ' left from before.
        If 0 < gintTAXKUBN And lblSOUGAKU.Text = "" Then
            txtTAX.Enabled = True
        Else
            txtTAX.Enabled = False
        End If

        lblSiireNM.Refresh()
        lblSOUGAKU.Refresh()

        Return blnOK
    End Function

#End Region

End Class
