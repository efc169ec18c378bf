' Runs the function-key commands of a purchase-slip entry form. It switches between new, change
' and delete modes, searches for and loads slips, prints, registers, clears print flags and edits
' the screen settings. A mode key sets genmMode, recolours the screen and enables F検索. F検索 loads a
' slip for the current mode. F実行 goes through fnc実行処理, which validates the grid, copies the header
' and lines into the shared gobjSITZ, writes the slip, and then calls UpDate_Syohn to adjust
' product management dates and quantities. Status text is shown by setting CntFP.mcntFPstrMsg and
' then calling cntsubFP_Disp(5).
Option Strict Off
Option Explicit On

Imports System.IO
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The settings file path is relative to gstrAPL_PATH and starts with a backslash, so it is
    ''' joined to that path without adding a separator. subSaveMyXML writes this file.
    ''' </summary>
    Private Const C_FILE_MyXML As String = "\INI\H0322MH_仕入入力.xml"

    ' ******************************************************************************************************
#Region "ボタン処理(Click)"

    '************************************************************************************************
    '* Procedure Name   :       CntFP_cntFkey_Down
    '* Action detail    :       ファンクションキー処理
    '************************************************************************************************
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        ' frmPW stays Nothing when no password is configured. The OrElse tests in the F変更 and F削除
        ' cases depend on this, because they read DialogResult only after a password dialog has
        ' been shown.
        Dim frmPW As FrmPassWard.frmPassW = Nothing

        Dim frm設定 As frmH0322MH_設定
        Dim strSQL As String = ""

        Select Case e
            Case F終了  '終了処理
                Call Me.Close()

            Case F中止  '初期化
                ' sub画面初期化 is called with False here, but with True after a settings change in
                ' F設定.
                Call sub画面初期化(False)
                Me.CntFP.mcntFPstrMsg = ""
                Call Me.CntFP.cntsubFP_Disp(5)
                Call subSetFocus_KeyControl()

            Case Fフリー  '検索
            'Do Nothing
            Case F新規  '新規
                ' Starting a new slip clears txtDenp and enables F検索 so that a slip can be looked
                ' up next. subFkey_Function applies the changed mblnFkeyUse flags to the key bar.
                Call subInit_KeyControl(True)
                genmMode = 処理Mode.新規
                Call sub処理区分画面設定(genmMode)
                Me.txtDenp.Text = ""
                mblnFkeyUse(F検索) = True
                Call subFkey_Function()
                Call subSetFocus_KeyControl()


            Case F変更  '更新
                ' A password is asked for only when the change-password setting is above zero. Any
                ' DialogResult other than Yes leaves the mode unchanged.
                If gintIni伝票変更Pass > 0 Then
                    frmPW = New FrmPassWard.frmPassW
                    frmPW.ShowDialog()
                End If
                If gintIni伝票変更Pass = 0 OrElse frmPW.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.変更
                    Call sub処理区分画面設定(genmMode)
                    mblnFkeyUse(F検索) = True
                    Call subFkey_Function()
                    Call subSetFocus_KeyControl()
                End If
            Case F削除  '削除
                ' Works the same way as F変更, but uses the delete-password setting and switches to
                ' delete mode, where sub処理区分画面設定 makes the grid read-only.
                If gintIni伝票削除Pass > 0 Then
                    frmPW = New FrmPassWard.frmPassW
                    frmPW.ShowDialog()
                End If
                If gintIni伝票削除Pass = 0 OrElse frmPW.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.削除
                    Call sub処理区分画面設定(genmMode)
                    mblnFkeyUse(F検索) = True
                    Call subFkey_Function()
                    Call subSetFocus_KeyControl()

                End If

            Case F印刷  '印刷
                Dim intKubun As Integer    '伝票区分
                ' Maps the combo index to a slip division. Indexes 0 and 1 give 1 and 2. Index 2
                ' gives 3, and adding 8 makes it 11. Index 3 gives 12.
                intKubun = Me.cboKUBUN.SelectedIndex + 1
                If intKubun > 2 Then
                    intKubun = intKubun + 8
                End If
                ' In new mode the print SQL is built from the store number. In the other modes it
                ' is built from the displayed slip, so at least one grid row must be shown first.
                If genmMode = 処理Mode.新規 Then
                    strSQL = fncMakePrintSQL(fncCheck_CInt(Me.txtTenpo.Text))
                Else
                    If Me.mrsMeisai.RowCount < 1 Then
                        '印刷対象データがない場合はメッセージ表示して元の画面に戻ります。
                        MessageBox.Show("印刷する伝票データを検索、選択し、 表示してから行います。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    strSQL = fncMakeNowSQL()
                End If
                Me.Cursor = Cursors.WaitCursor
                ' Because And does not short-circuit, fncPrint always runs. The print flag is
                ' updated only when printing succeeded and the form is in new mode.
                If fncPrint(Me.CntFP, strSQL) And genmMode = 処理Mode.新規 Then
                    Me.Refresh()
                    Call fncUpdatePrintFlg(Me.CntFP)
                End If
                Me.Refresh()
                Me.Cursor = Cursors.Default

                ' Resets progress bar 0 and redraws it with cntsubFP_Disp(6), then clears the
                ' status line.
                Me.CntFP.mcntFPintPbar(0) = 0
                Me.CntFP.cntsubFP_Disp(6)
                Me.CntFP.mcntFPstrMsg = ""
                Me.CntFP.cntsubFP_Disp(5)
                Call subSetFocus_KeyControl()
            Case F検索 '検索
                '*** 検索処理に分岐
                Dim intS_DATE As Integer = 0
                ' intS_DATE starts at 0 and goes to the slip search, then on to fncGet_1発注伝票. In
                ' new mode the search result loads an order slip as the basis for a new purchase.
                ' In change or delete mode it loads an existing purchase slip through gobjSITZ.
                If fnc検索_FrmDENP_GET(genmMode, intS_DATE) = True Then
                    If genmMode = 処理Mode.新規 Then
                        If fncGet_1発注伝票(intS_DATE, 0) = True Then
                            Call subDisp_1発注伝票()
                        End If
                    Else
                        If gobjSITZ.FncSITZ_DATA_Get Then
                            sub表示_1仕入伝票()
                        End If
                    End If
                End If

            Case F実行 '実行
                '*** 登録処理
                ' The flag is set inside fnc実行処理 before any check, and is cleared below after
                ' every return, failed or not. A repeated F12 is ignored only while a run is in
                ' progress.
                If mblnDoubleAction = True Then
                    '既にF11キー処理開始しているので何もしないで戻る
                Else
                    ' Moves focus to the key bar before running, so any pending edit in a grid
                    ' cell or text box is validated first.
                    CntFP.Focus()              'フォーカス取得
                    lblTDkei.ForeColor = Color.Black
                    lblTDkei.Refresh()
                    ' After a successful run, new mode also clears the slip number.
                    ' gblnFlgGuidMsg残す is set after sub画面初期化 so the completion message stays on
                    ' the status line.
                    If fnc実行処理(genmMode) = True Then
                        If genmMode = 処理Mode.新規 Then
                            Me.txtDenp.Text = ""
                            Me.txtDenp.Refresh()
                        End If
                        Call sub画面初期化(False)
                        gblnFlgGuidMsg残す = True
                        Call subSetFocus_KeyControl()
                    End If
                    mblnDoubleAction = False
                End If


            Case F担当 '照会
                ' Clears mblnChk_Cancel so that the staff lookup reached through
                ' fnc検索ByMasterGet(-14, ...) is not skipped by subTANTO_Get.
                mblnChk_Cancel = False
                fnc検索ByMasterGet(-14, Nothing)
                Call Me.CntFP.cntsubFP_Disp(1)
                Call subSetFocus_KeyControl()

            Case F印刷ｸﾘｱ '印刷ｸﾘｱ
                Dim strMsg As String
                Dim result As DialogResult
                'メッセージ表示
                ' The default button is No (Button2), so pressing Enter leaves the print flags
                ' unchanged.
                strMsg = "伝票印刷対象となっているデータを" & vbCrLf & "　　印刷対象外に変更します。よろしいですか？"
                result = MessageBox.Show(strMsg, "確認", _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2)

                If result = DialogResult.Yes Then
                    ' The status message depends on whether the print-flag update succeeded. If
                    ' the user answers No, nothing is updated and only cntsubFP_Disp(1) runs.
                    If fncUpdatePrintFlg(Me.CntFP) Then
                        Me.CntFP.mcntFPstrMsg = " 伝票印刷対象データを対象外に変更しました"
                    Else
                        Me.CntFP.mcntFPstrMsg = " 印刷済フラグの更新処理に失敗しました"
                    End If
                    Me.CntFP.cntsubFP_Disp(5)
                    Me.CntFP.Refresh()
                End If

                Call Me.CntFP.cntsubFP_Disp(1)

            Case F設定 '設定
                ' 共有パラメータを設定します。

                frm設定 = New frmH0322MH_設定
                frm設定.ShowDialog()
                ' Only a Yes result saves and reloads the settings. The order matters: the XML is
                ' written, read back, turned into item data, applied to the controls, and then the
                ' screen is reinitialised with True.
                If frm設定.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Call subSaveMyXML()
                    Call subXml_画面定義_Read()
                    Call subXml_to_項目Data()
                    Call sub画面項目セット処理()
                    Call sub画面初期化(True)
                End If
                frm設定 = Nothing
                Call Me.CntFP.cntsubFP_Disp(1)
                Call subSetFocus_KeyControl()

        End Select

    End Sub

    ''' <summary>
    ''' Writes the current screen item definitions to the settings XML. The file is overwritten
    ''' (append is False) using the system default encoding. Each item becomes a single line built
    ''' by fncMake1Line and stored in one property of mXml画面定義 before the whole object is
    ''' serialised.
    ''' </summary>
    Private Sub subSaveMyXML()

        Dim objStreamWriter As StreamWriter
        Dim objSerializer As System.Xml.Serialization.XmlSerializer
        Dim strFileName As String = gstrAPL_PATH & C_FILE_MyXML

        objStreamWriter = New StreamWriter(strFileName, False, System.Text.Encoding.Default)
        objSerializer = New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

        mXml画面定義.Xml区分 = fncMake1Line(gudt項目(KeyCtrl.区分))
        mXml画面定義.Xml委託仕入 = fncMake1Line(gudt項目(KeyCtrl.委託仕入))
        mXml画面定義.Xml伝票印刷 = fncMake1Line(gudt項目(KeyCtrl.伝票印刷))
        mXml画面定義.Xml店舗 = fncMake1Line(gudt項目(KeyCtrl.店舗))
        mXml画面定義.Xml仕入先 = fncMake1Line(gudt項目(KeyCtrl.仕入先))
        mXml画面定義.Xml備考 = fncMake1Line(gudt項目(KeyCtrl.備考))
        mXml画面定義.Xml担当者 = fncMake1Line(gudt項目(KeyCtrl.担当者))
        mXml画面定義.Xml処理日付 = fncMake1Line(gudt項目(KeyCtrl.処理日付))
        mXml画面定義.Xml伝票日付 = fncMake1Line(gudt項目(KeyCtrl.伝票日付))
        mXml画面定義.Xml伝票番号 = fncMake1Line(gudt項目(KeyCtrl.伝票番号))
        mXml画面定義.Xml発注伝番 = fncMake1Line(gudt項目(KeyCtrl.発注伝番))

        objSerializer.Serialize(objStreamWriter, mXml画面定義)
        objStreamWriter.Close()

    End Sub

    '************************************************************************************************
    '* Procedure Name   :       sub処理区分画面設定
    '* Action detail    :       処理モードに応じて画面のカラー設定を行います。
    '************************************************************************************************
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)

        ' Each mode sets its own back colour on the form, pnlKey and pnlTAIL, plus its own label
        ' colour and text. The grid is read-only only in delete mode. txtH_Denp is enabled only in
        ' new mode.
        Select Case enmMode
            Case 処理Mode.新規
                Me.BackColor = gcolB新規
                Me.pnlKey.BackColor = gcolB新規
                Me.pnlTAIL.BackColor = gcolB新規
                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF新規
                Me.lbl処理区分.Text = gstr新規処理
                Me.mrsMeisai.ReadOnly = False
                Me.txtH_Denp.Enabled = True
            Case 処理Mode.変更
                Me.BackColor = gcolB変更
                Me.pnlKey.BackColor = gcolB変更
                Me.pnlTAIL.BackColor = gcolB変更
                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF変更
                Me.lbl処理区分.Text = gstr変更処理
                Me.mrsMeisai.ReadOnly = False

                '_H0322MH_設定_画面項目定義
                Me.txtH_Denp.Enabled = False
                ' In change mode the print check box takes its default from the 伝票印刷 item's
                ' strNewSet, but only while the check box is visible. Otherwise it is unchecked.
                Me.chkPrint.Checked = gudt項目(KeyCtrl.伝票印刷).strNewSet And Me.chkPrint.Visible    '変更の時 印刷チェックを見えるときのみ設定


            Case 処理Mode.削除
                Me.BackColor = gcolB削除
                Me.pnlKey.BackColor = gcolB削除
                Me.pnlTAIL.BackColor = gcolB削除
                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF削除
                Me.lbl処理区分.Text = gstr削除処理
                Me.mrsMeisai.ReadOnly = True
                Me.txtH_Denp.Enabled = False
        End Select

        With Me
            ' The bulk-cancel and bulk-clear buttons and their guide label are hidden in delete
            ' mode, because the grid cannot be edited there.
            If genmMode = 処理Mode.削除 Then
                .lbl全行Guid.Visible = False
                .btn全取消.Visible = False
                .btn全解除.Visible = False
            Else
                .lbl全行Guid.Visible = True
                .btn全取消.Visible = True
                .btn全解除.Visible = True
            End If
        End With
    End Sub

    '************************************************************************************************
    '* Procedure Name   :       sub処理区分Fkey設定
    '* Action detail    :       処理モードに応じてFkeyを設定します.
    '************************************************************************************************
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)

        ' In new mode only F中止 and F実行 are enabled. Change and delete modes also enable F印刷. Every
        ' other key is disabled in both cases, and subFkey_Function then applies the flags.
        Select Case enmMode
            Case 処理Mode.新規
                Me.mblnFkeyUse(F終了) = False
                Me.mblnFkeyUse(F中止) = True
                Me.mblnFkeyUse(Fフリー) = False
                Me.mblnFkeyUse(F新規) = False
                Me.mblnFkeyUse(F変更) = False
                Me.mblnFkeyUse(F削除) = False
                Me.mblnFkeyUse(F印刷) = False
                Me.mblnFkeyUse(F検索) = False
                Me.mblnFkeyUse(F実行) = True
                Me.mblnFkeyUse(F担当) = False
                Me.mblnFkeyUse(F設定) = False
            Case 処理Mode.変更, 処理Mode.削除
                Me.mblnFkeyUse(F終了) = False
                Me.mblnFkeyUse(F中止) = True
                Me.mblnFkeyUse(Fフリー) = False
                Me.mblnFkeyUse(F新規) = False
                Me.mblnFkeyUse(F変更) = False
                Me.mblnFkeyUse(F削除) = False
                Me.mblnFkeyUse(F印刷) = True
                Me.mblnFkeyUse(F検索) = False
                Me.mblnFkeyUse(F実行) = True
                Me.mblnFkeyUse(F担当) = False
                Me.mblnFkeyUse(F設定) = False
        End Select
        Call subFkey_Function()

    End Sub

#End Region

    ' ******************************************************************************************************
#Region "入力情報チェック(Method)"

    '************************************************************************************************
    '* Procedure Name   :       subTANTO_Get
    '* Action detail    :       担当者名の表示
    '************************************************************************************************
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)

        ' mblnERR_On stays True unless subTANTO_OK runs. Any path where the lookup fails, or the
        ' password does not match, therefore leaves the staff entry marked as an error.
        mblnERR_On = True   '担当者マスター取得Flg
        Dim lngTANTO As Long
        Dim strMsg As String
        ' When mblnChk_Cancel is set the lookup is skipped and only the display is refreshed. The
        ' flag is reset to False at the end in every case.
        If Me.mblnChk_Cancel = False Then
            ' Field 8 of CntHP holds the staff code and field 9 holds the staff name.
            lngTANTO = CntHP.mcntHP_NAME(8)
            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO
            If gobjTanto.fncTANTO_Check = True Then
                If blnCheck = False Then
                    Call subTANTO_OK(lngTANTO)
                Else
                    ' With blnCheck True, a staff member who has a non-zero password must enter a
                    ' matching value in gobjPassWord. A mismatch shows a warning and reopens the
                    ' staff search.
                    If gobjTanto.mintPassWord = 0 Then
                        Call subTANTO_OK(lngTANTO)
                    Else
                        Call gobjPassWord.ShowDialog()
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            Call subTANTO_OK(lngTANTO)
                        Else
                            strMsg = "パスワードが違います。担当者入力できません"
                            MessageBox.Show(strMsg, "確認", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                            Me.mblnERR_On = True
                            Call fnc検索ByMasterGet(-14, Nothing)
                        End If
                    End If
                End If
            Else
                ' An unknown code shows a placeholder name in field 9 and reopens the staff
                ' search.
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                Me.mblnERR_On = True
                Call fnc検索ByMasterGet(-14, Nothing)
            End If
        End If
        CntHP.mcntHP_Disp()

        Me.mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Stores an accepted staff member. The code is shown zero-padded to five digits, so 123
    ''' becomes "00123". The code and level are copied into the global settings used elsewhere.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        Me.mblnERR_On = False   '担当者マスター取得Flg
    End Sub

    '************************************************************************************************
    '* Procedure Name   :       fnc実行処理
    '* Action detail    :       データ書込処理
    '************************************************************************************************
    Private Function fnc実行処理(ByVal enmMode As 処理Mode) As Boolean

        Dim strMsg As String = ""
        Dim strMsg2 As String = ""
        Dim blnRes As Boolean

        Dim result As DialogResult        'DialogResult
        Dim i As Integer


        Dim intGoukei As Integer
        Dim i_Tmp As Integer

        intGoukei = fncCheck_CInt(Me.txtGoukei.Text)                         '総合計額取得
        'フラグ設定
        Me.mblnDoubleAction = True                                          'ダブルアクション防止

        ' mblnFlgMrsNG is a flag raised elsewhere when a grid cell holds an invalid value. This
        ' blocks the run before any other check.
        If Me.mblnFlgMrsNG = True Then
            strMsg = "正しくない入力値があります。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            Return False

        End If

        '明細行が一行の場合処理を中止します。
        If Me.mrsMeisai.RowCount = 1 Then
            strMsg = "データが完全に入力されていません。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            Return False

        End If

        '各入力データの正当性チェック 
        '①キー値の重複チェック
        If enmMode <> 処理Mode.削除 Then
            If fncCheck_HeddaKeyValue() = False Then
                Return False
            End If

            '②発注数又はタグ数の行位置を探します。
            i_Tmp = Me.CheckTagValue()
            If 0 < i_Tmp Then
                strMsg = i_Tmp.ToString & "行目のタグ番号の入力がありません。 中止しますか？"
                result = MessageBox.Show(strMsg, "確認", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question)
                If result = DialogResult.Yes Then
                    Return False
                End If
            End If

            '③エラー文字、異常値チェック（空行とか）
            i_Tmp = Me.CheckErrChar
            If 0 < i_Tmp Then
                Return False
            End If
        End If

        '合計額チェック
        If gintIni合計検証 <> 0 AndAlso intGoukei <> Me.mint総合計額 Then
            strMsg = "伝票合計額が計算額と異なります。" & vbCrLf & _
                      "      処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            Me.txtGoukei.Focus()
            Return False
        End If


        ' Taken together, the two branches mean that the duplicate-slip check runs only in new
        ' mode. Change mode does nothing in either branch.
        If gintTabOrder = 1 AndAlso enmMode = 処理Mode.変更 Then

        Else

            If enmMode = 処理Mode.新規 AndAlso fncGetDenpCount(True) > 0 Then
                strMsg = "既にこの伝票はあります。 処理を中止します。"
                MessageBox.Show(strMsg, "確認", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
                Return False
            End If
        End If

        ' Confirmation is asked only when gblnIni実行chk is set. When it is off, strMsg2 stays empty
        ' and the status line shows just the "実行中" text.
        If gblnIni実行chk = True Then

            Select Case enmMode
                Case 処理Mode.新規
                    strMsg2 = "　新規登録処理　"
                Case 処理Mode.変更
                    strMsg2 = "　変更登録処理　"
                Case 処理Mode.削除
                    strMsg2 = "　削除処理　"

            End Select

            strMsg = strMsg2 & "を実行してもよろしいですか？　"
            result = MessageBox.Show(strMsg, "確認", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question)

            If result = DialogResult.No Then
                Return False
            End If
        End If

        Me.CntFP.mcntFPstrMsg = strMsg2 & " 実行中・・・"
        Me.CntFP.cntsubFP_Disp(5)
        Me.CntFP.Refresh()

        ' fncMake仕入Data builds the slip data for the mode. A negative result means its own data
        ' check failed, and the status line is cleared before returning.
        If fncMake仕入Data(genmMode) < 0 Then
            strMsg = "実行時のデータチェックで失敗しました。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            Me.CntFP.mcntFPstrMsg = ""
            Me.CntFP.cntsubFP_Disp(5)
            Return False
        End If

        '処理を実行　'更新  'データバインドさせていないので、ここで設定
        With gobjSITZ
            .mintTNMTNO = gintIni端末
            .mlngTANTO = CLng(Me.txtTanto.Text)
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            .mintM_udt_Max = Me.mrsMeisai.RowCount - 1
            .mintMB_udt_Max = .mudtMB.Length - 1
            .mintM_Raed_Max = gintReadMax

            .mudtT = gudtGoukei
        End With

        ' For each detail line with a JAN above zero, the product master is checked. A product
        ' that is found gets flag 1, or 0 when gblnSyohnFlag is set. A product that is not found
        ' gets flag 2, and a log line is written only when the flag actually changes.
        If enmMode <> 処理Mode.削除 Then
            For i = 1 To Me.mrsMeisai.RowCount - 1
                If gobjSITZ.mudtM(i).lngJAN > 0 Then
                    gobjSYOHN.mintKaisya = gintIni会社
                    gobjSYOHN.mintTenpo = gobjSITZ.mudtKey.intTENPO
                    gobjSYOHN.mlngCd = gobjSITZ.mudtM(i).lngJAN
                    If gobjSYOHN.fncSyohn_Check_NoDelete = True Then
                        If gblnSyohnFlag = False Then
                            gobjSITZ.mudtM(i).intJAN_Flag = 1
                        Else
                            gobjSITZ.mudtM(i).intJAN_Flag = 0
                        End If
                    Else
                        If gobjSITZ.mudtM(i).intJAN_Flag <> 2 Then
                            gobjSITZ.mudtM(i).intJAN_Flag = 2
                            gobjCommDB.psbログ出力("付番JANの作成ﾌﾗｸﾞ修正 JAN=" & gobjSITZ.mudtM(i).lngJAN.ToString)
                        End If
                    End If
                End If
            Next
        End If

        ' The mode decides whether gobjSITZ inserts, updates or deletes. The success message is
        ' prepared at the same time but shown only if blnRes is True.
        Select Case enmMode
            Case 処理Mode.新規
                blnRes = gobjSITZ.FncSITZ_Insert_Syori
                strMsg = "伝票番号 :   " & Me.txtDenp.Text & " を新規登録しました。"
            Case 処理Mode.変更
                blnRes = gobjSITZ.FncSITZ_Update_Syori
                strMsg = "伝票番号 :   " & Me.txtDenp.Text & " を変更登録しました。"
            Case 処理Mode.削除
                blnRes = gobjSITZ.FncSITZ_Delete_Syori
                strMsg = "伝票番号 :   " & Me.txtDenp.Text & " を削除しました。"
        End Select
        If blnRes = True Then
            Dim strSyohn As String
            ' Product management updates run only after the slip write has succeeded. Their
            ' failures are listed by JAN in a warning but do not change the return value.
            strSyohn = UpDate_Syohn()
            If strSyohn <> "" Then
                strSyohn = "次の商品コードの SSDATE, ESDATE, HKOSUの更新に失敗しました" & vbCrLf & strSyohn
                MessageBox.Show(strSyohn, "確認", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)

            End If
            Me.CntFP.mcntFPstrMsg = strMsg
            Me.CntFP.cntsubFP_Disp(5)
        Else
            ' A failed write is both logged and shown, and the status line is cleared.
            strMsg = "伝票番号 :   " & Me.txtDenp.Text & " の登録(削除)に失敗しました。"
            Call gobjCommDB.psbログ出力(strMsg)
            MessageBox.Show(strMsg, "確認", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
            Me.CntFP.mcntFPstrMsg = ""
            Me.CntFP.cntsubFP_Disp(5)

        End If

        Return blnRes


    End Function

#End Region

#Region "仕入先、店舗、分類、商品"
    Private Sub txtUnsou_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnsou.GotFocus
        Me.CntFP.mcntFPstrMsg = "運送費を入力してください"
        Me.CntFP.cntsubFP_Disp(5)
    End Sub

    Private Sub txtTAX_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTAX.GotFocus
        Me.CntFP.mcntFPstrMsg = "消費税額を入力してください"
        Me.CntFP.cntsubFP_Disp(5)
    End Sub
    Private Sub txtGoukei_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGoukei.GotFocus
        If Me.txtGoukei.ReadOnly Then
            Me.CntFP.mcntFPstrMsg = "伝票合計額の入力は出来ません"
        Else
            Me.CntFP.mcntFPstrMsg = "伝票合計額を入力してください"

        End If
        Me.CntFP.cntsubFP_Disp(5)
    End Sub

    ''' <summary>
    ''' Enter in an editable total box moves focus to the F実行 key, so the next Enter can run
    ''' registration.
    ''' </summary>
    Private Sub txtGoukei_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoukei.KeyDown
        If Me.txtGoukei.ReadOnly = False AndAlso e.KeyCode = Keys.Enter Then
            Me.CntFP.cntsubFP_Focus(F実行)            'フォーカス取得
        End If
    End Sub
    ''' <summary>
    ''' Validating either the freight or the tax box recalculates all totals. The total check in
    ''' fnc実行処理 uses those totals.
    ''' </summary>
    Private Sub subTAX_Validated(sender As Object, e As EventArgs) Handles txtUnsou.Validated, txtTAX.Validated

        subTotal_ALL()

    End Sub
#End Region

    ''' <summary>
    ''' Turns one screen item into a comma-separated line. The numeric fields are zero-padded and
    ''' strNewSet is left-padded with spaces to 8 characters. For example, name A, level 1, init 0,
    ''' index 3, tab stop 1, focus 2, strNewSet "1" and empty memos give
    ''' "A,0001,0000,0003,0001,00002,       1,,".
    ''' </summary>
    Private Function fncMake1Line(ByVal udt項目Data As 項目) As String
        Dim strLine As String = udt項目Data.strName
        strLine = strLine & "," & Format(udt項目Data.intLevel, "0000")
        strLine = strLine & "," & Format(udt項目Data.intInit, "0000")
        strLine = strLine & "," & Format(udt項目Data.intIndex, "0000")
        strLine = strLine & "," & Format(udt項目Data.intTabStop, "0000")
        strLine = strLine & "," & Format(udt項目Data.intFocus, "00000")
        strLine = strLine & "," & udt項目Data.strNewSet.PadLeft(8)
        strLine = strLine & "," & udt項目Data.strMemo1
        strLine = strLine & "," & udt項目Data.strMemo2
        Return strLine
    End Function

#Region "筆まめ印刷XML 関連"

    ''' <summary>
    ''' Appends the names of *.mllay files found directly in the folder, each prefixed with two
    ''' spaces. The list is not cleared first. A missing folder leaves it unchanged.
    ''' </summary>
    Private Sub SetLayoutFiles(ByVal strDirLabel As String, ByVal lst As System.Collections.Generic.List(Of String))
        If My.Computer.FileSystem.DirectoryExists(strDirLabel) = False Then
            Exit Sub
        End If

        For Each strPathName As String In My.Computer.FileSystem.GetFiles _
                (strDirLabel, FileIO.SearchOption.SearchTopLevelOnly, "*.mllay")
            Dim fi As System.IO.FileInfo = _
                My.Computer.FileSystem.GetFileInfo(strPathName)

            lst.Add("  " & fi.Name)
        Next
    End Sub
#End Region

#Region "管理マスター更新(SS_DATE, ES_DATE)"
    ''' <summary>
    ''' For each grid line except the last grid row, updates the product's management dates and
    ''' remaining quantity (HKOSU). It returns the JANs that could not be read or updated, one per
    ''' line, or an empty string when every update succeeded.
    ''' </summary>
    Private Function UpDate_Syohn() As String
        Dim strFukusu As String = ""
        Dim i As Integer
        Dim intSSDATE As Integer
        Dim intESDATE As Integer
        Dim decHKOSU As Decimal

        ' With the store lock setting at 1, the store in the shared gobjSITZ key is set to 0. This
        ' happens after the slip write, and the key stays changed afterwards.
        If gintSyohnTenpoLock = 1 Then
            gobjSITZ.mudtKey.intTENPO = 0
        End If

        '仕入伝票納品完了日管理マスター　当日仮付
        gobjCommDB.pfcGetSysdate()
        ' Grid row i corresponds to gudtMeisai(i + 1).
        For i = 0 To Me.mrsMeisai.RowCount - 2

            ' A line marked for deletion whose GYO is 0 is skipped, so nothing is written for it.
            If gudtMeisai(i + 1).intchkDelete = 1 AndAlso gudtMeisai(i + 1).intGYO = 0 Then
            ElseIf fncGet_SS_ES_DATE(gobjSITZ.mudtKey, gudtMeisai(i + 1).lngJAN, intSSDATE, intESDATE, decHKOSU) Then
                '現在の管理ファイルから取得

                With gudtMeisai(i + 1)
                    ' For divisions 1 and 11 the quantity moves in the opposite direction from 0
                    ' and 10. For example, with HKOSU 10, a previous quantity of 3 and a new
                    ' quantity of 5, divisions 0 and 10 give 12 while 1 and 11 give 8. In the
                    ' non-deleting branch for 1 and 11, the dates read from the management file
                    ' are kept.
                    If gobjSITZ.mudtKey.intKUBN = 1 Or gobjSITZ.mudtKey.intKUBN = 11 Then
                        '区分 = 1(返品) = 11(委託返品)
                        If (genmMode = 処理Mode.削除 Or .intchkDelete = 1) Then
                            decHKOSU = decHKOSU + .decZKOSU_Old            '消込のときは前回数量を加算
                            intSSDATE = 999                                'つまり消込(管理なし)
                            intESDATE = gobjSITZ.mudtKey.intS_DATE + 999
                        Else
                            decHKOSU = decHKOSU - (.decKOSU - .decZKOSU_Old)        '数量の増減
                        End If
                    Else
                        '区分 = 0(通常) = 10(委託)
                        If (genmMode = 処理Mode.削除 Or .intchkDelete = 1) Then
                            decHKOSU = decHKOSU - .decZKOSU_Old            '消込のときは前回数量を減算
                            intSSDATE = 999                                'つまり消込(管理なし)
                            intESDATE = gobjSITZ.mudtKey.intS_DATE + 999
                        Else
                            decHKOSU = decHKOSU + (.decKOSU - .decZKOSU_Old)        '数量の増減
                            intSSDATE = 999                                'つまり消込(管理なし)
                            intESDATE = gobjSITZ.mudtKey.intS_DATE + 999
                        End If
                    End If
                    ' A line whose HSDate is 0 sends -99999 in place of the computed quantity.
                    If (.intHSDate = 0) Or (.intchkDelete = 1 And .intGYO = 0) Then  '変更（削除）後の商品スレーテーブルのHSDateが０の場合か'納品日の初期化
                        decHKOSU = -99999
                    End If

                    ' fncUpDate_SS_ES_DATE reports success only by returning 1. Any other value
                    ' adds the JAN to the failure list.
                    If fncUpDate_SS_ES_DATE(gobjSITZ.mudtKey, gudtMeisai(i + 1).lngJAN, intSSDATE, intESDATE, decHKOSU) <> 1 Then
                        strFukusu = strFukusu & gudtMeisai(i + 1).lngJAN.ToString & vbCrLf
                    End If
                End With

            Else
                strFukusu = strFukusu & gudtMeisai(i + 1).lngJAN.ToString & vbCrLf
            End If
        Next

        Return strFukusu

    End Function

#End Region

    Private Sub mrsMeisai_CellMouseEnter(sender As Object, e As CellEventArgs) Handles mrsMeisai.CellMouseEnter
    End Sub

    ''' <summary>
    ''' Clears the delete mark on every line except the last grid row, in both the grid cell and
    ''' gudtMeisai, and recalculates the totals after each row.
    ''' </summary>
    Private Sub btn全解除_Click(sender As Object, e As EventArgs) Handles btn全解除.Click
        For i As Integer = 0 To mrsMeisai.RowCount - 2
            mrsMeisai(i, "chkDelete").Value = 0
            gudtMeisai(i + 1).intchkDelete = 0
            subTotal_Mrs(True)
        Next
    End Sub

    ''' <summary>
    ''' Sets the delete mark on the same rows as btn全解除 and recalculates the totals, so UpDate_Syohn
    ''' treats the marked lines as removed.
    ''' </summary>
    Private Sub btn全取消_Click(sender As Object, e As EventArgs) Handles btn全取消.Click
        For i As Integer = 0 To mrsMeisai.RowCount - 2

            mrsMeisai(i, "chkDelete").Value = 1
            gudtMeisai(i + 1).intchkDelete = 1
            subTotal_Mrs(True)
        Next
    End Sub
End Class
