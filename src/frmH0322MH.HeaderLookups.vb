' Handles the header area of this entry form: it resets and focuses the header key controls, looks
' up names for store, supplier and staff codes, and validates those codes before the header is
' accepted. Key controls are reached through mctrlKey and the per-item settings in gudt項目, both
' indexed by KeyCtrl values, and each control's Tag holds its index in gudt項目. The flags
' mblnChk_Cancel and mblnERR_On are shared with validation code: mblnChk_Cancel is raised while
' values are set by code, and mblnERR_On tells whether validation may proceed. Lookup handlers
' open the master search, fill the name label and move focus along store, supplier, staff and
' remarks. The grid handler edits the CM codes and the delete flag of detail rows.
Option Strict Off
Option Explicit On

Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form


#Region "フィールド"
#End Region

#Region "ヘッダー部関連"
    ''' <summary>
    ''' Looks up the code typed in the sender text box in dtb and gives 1 with strNM set when found,
    ''' -1 when fncGetNM_MyTable answers "未登録", and 0 on cancel, an error flag or empty text.
    ''' Validation stays blocked (mblnERR_On True) unless the code is found, or is not found while
    ''' bln未登録_許可 allows it. Without that flag, an unknown code keeps focus in the box with its text
    ''' selected.
    ''' </summary>
    Private Function fncGetNM(ByVal bln未登録_許可 As Boolean, ByVal sender As Object, ByRef strNM As String, ByVal dtb As DataTable) As Integer
        'マスター名取得
        '戻り値 -1 = 未登録、0 = キャンセル、1 = 登録あり
        Dim mctrl As NnsTextBox.NnsTextBox = CType(sender, NnsTextBox.NnsTextBox)
        Dim strWORK As String = ""              '変換後データ

        ' Zero is the result for the cancel and empty-text branches, which leave it unchanged.
        fncGetNM = 0

        mblnERR_On = True                   'バリデート禁止

        '「ＥＳＣ」が押された？
        If mblnChk_Cancel = True Or mctrl.NnsErrValue = True Then                          'ＣＡＮＣＥＬボタン処理
            '（処理無し）
            '「空」入力でEnter？
        ElseIf mctrl.Text = "" Then                                   '空の場合
            ' Empty input keeps focus in the box and leaves validation blocked, so the user must
            ' enter a code or cancel.
            mctrl.Focus()
            mblnERR_On = True                   'バリデート禁止
        Else
            Dim strData As Object = mctrl.Text
            '指定されたテーブルからマスター名を取得
            strWORK = fncGetNM_MyTable(dtb, strData)
            ' "未登録" is the sentinel string the table lookup gives for an unknown code, so it is
            ' compared as text.
            If strWORK <> "未登録" Then
                mctrl.Text = strData.ToString
                mblnERR_On = False          'バリデート許可
                strNM = strWORK
                fncGetNM = 1
            Else
                fncGetNM = -1
                If bln未登録_許可 Then
                    mblnERR_On = False          'バリデート許可
                Else
                    mctrl.SelectAll()
                    mctrl.Focus()
                    mblnERR_On = True          'バリデート禁止
                End If
            End If
        End If
        ' The cancel flag lasts for one call only, so the next lookup starts unflagged.
        mblnChk_Cancel = False
        Exit Function
    End Function

    ''' <summary>
    ''' Resets header key controls to the defaults in gudt項目: only items whose intInit is positive,
    ''' or all of them when bln初期化 is True. mblnChk_Cancel stays True throughout, so handlers fired
    ''' by these code-made changes take the cancel path.
    ''' </summary>
    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)
        Dim i As Integer

        For i = KeyCtrl.区分 To C_MAX_項目
            If 0 < gudt項目(i).intInit Or bln初期化 = True Then
                mblnChk_Cancel = True

                Select Case i
                    Case KeyCtrl.区分
                        cboKUBUN.SelectedIndex = CInt(gudt項目(i).strNewSet)
                    Case KeyCtrl.委託仕入
                        ' The default is applied only when the check box is visible, so a hidden
                        ' box always ends unchecked.
                        chkItaku.Checked = CBool(gudt項目(i).strNewSet) And chkItaku.Visible
                    Case KeyCtrl.伝票印刷
                        chkPrint.Checked = CBool(gudt項目(i).strNewSet) And chkPrint.Visible
                    Case KeyCtrl.店舗
                        ' When the processing store is not C_本部店舗 it becomes the default store;
                        ' otherwise gintIni店舗 is used, and the label shows that store's name.
                        If gintIni処理店舗 <> C_本部店舗 Then
                            mctrlKey(i).Text = gintIni処理店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                        Else
                            mctrlKey(i).Text = ""
                            lblTenpoNM.Text = ""
                            mctrlKey(i).Text = gintIni店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                        End If
                    Case KeyCtrl.仕入先
                        mctrlKey(i).Text = gudt項目(i).strNewSet
                        ' The supplier name and the amount label are blanked; they are filled
                        ' again once a supplier is looked up.
                        lblSiireNM.Text = ""
                        lblSOUGAKU.Text = ""
                    Case KeyCtrl.担当者
                        mctrlKey(i).Text = glngIni担当者.ToString
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)
                    Case KeyCtrl.処理日付, KeyCtrl.伝票日付
                        ' strNewSet works as a switch here: a value that fncCheck_CInt turns into
                        ' 0 leaves the date blank, and any other value fills in today's date as
                        ' yyyy/MM/dd.
                        If 0 = fncCheck_CInt(gudt項目(i).strNewSet) Then
                            mctrlKey(i).Text = ""
                        Else
                            mctrlKey(i).Text = Format(Today, "yyyy/MM/dd")
                        End If
                    Case Else
                        mctrlKey(i).Text = gudt項目(i).strNewSet
                End Select
            End If
        Next

        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Focuses the first key control, in KeyCtrl order, whose intFocus is positive. If that control
    ''' is disabled, focus goes to the supplier box. If no item is marked, focus goes to 区分. The
    ''' cancel flag is raised while focus moves so focus events are not treated as user input.
    ''' </summary>
    Private Sub subSetFocus_KeyControl()
        Dim i As Integer
        mblnChk_Cancel = True
        For i = KeyCtrl.区分 To C_MAX_項目
            If 0 < gudt項目(i).intFocus Then
                If mctrlKey(i).Enabled Then
                    mctrlKey(i).Focus()
                Else
                    mctrlKey(KeyCtrl.仕入先).Focus()
                End If
                mblnChk_Cancel = False
                Exit Sub
            End If
        Next
        mctrlKey(KeyCtrl.区分).Focus()    '全て移動完了

        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Checks the header before it is accepted and returns False after showing a message and
    ''' focusing the problem control. First pass: from 店舗 to 発注伝番, 備考 is skipped and the scan stops
    ''' at the first empty control. An index with no Case below ends the scan with no message.
    ''' </summary>
    Private Function fncCheck_HeddaKeyValue() As Boolean
        Dim i As Integer
        Dim strMSG As String = ""

        For i = KeyCtrl.店舗 To KeyCtrl.発注伝番
            If i = KeyCtrl.備考 OrElse mctrlKey(i).Text <> "" Then Continue For
            Select Case i
                Case KeyCtrl.店舗
                    strMSG = "店舗番号の入力がありません"
                Case KeyCtrl.仕入先
                    strMSG = "仕入先の入力がありません"
                Case KeyCtrl.担当者
                    strMSG = "担当者の入力がありません"
                Case KeyCtrl.処理日付
                    strMSG = "処理日の入力がありません"
                Case KeyCtrl.伝票日付
                    strMSG = "伝票日付の入力がありません"
                Case KeyCtrl.伝票番号
                    strMSG = "伝票番号の入力がありません"
            End Select
            Exit For
        Next

        If strMSG <> "" Then
            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' i still holds the index where the scan stopped, so focus goes to the empty control.
            mctrlKey(i).Focus()
            Return False
        End If


        ' Registration checks run in order store, supplier, staff; each later check runs only
        ' while no message is set, and i follows whichever control failed.
        If "未登録" = fncGetNM_MyTable(gdtbTENPO, CInt(txtTenpo.Text)) Then
            strMSG = "店舗番号の登録がありません"
            i = KeyCtrl.店舗
        End If
        If strMSG = "" AndAlso "未登録" = fncGetNM_MyTable(gdtbSIIRE, CInt(txtSiire.Text)) Then
            strMSG = "仕入先の登録がありません"
            i = KeyCtrl.仕入先
        End If
        ' These digit-limit checks run even when a message is already set and replace it. For
        ' example, with gintJan1Type 1 and supplier text "1200", Val gives 1200 > 999, so the
        ' three-digit message is shown and the supplier box gets focus.
        If gintJan1Type = 1 AndAlso Val(txtSiire.Text) > 999 Then
            strMSG = "仕入先は ３桁 までです"
            i = KeyCtrl.仕入先
        End If
        If gintJan1Type = 3 AndAlso Val(txtSiire.Text) > 999 Then
            strMSG = "仕入先は ３桁 までです"
            i = KeyCtrl.仕入先
        End If
        If strMSG = "" AndAlso "未登録" = fncGetNM_MyTable(gdtbTANTO, CInt(txtTanto.Text)) Then
            strMSG = "担当者番号の登録がありません"
            i = KeyCtrl.担当者
        End If

        If strMSG <> "" Then
            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(i).Focus()
            Return False
        End If

        ' A voucher number that converts to 0 fails the check without any message.
        If CInt(mctrlKey(KeyCtrl.伝票番号).Text.Trim) = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Gives False when a name label other than lbl has a red background. For example, passing
    ''' lblSiireNM checks only lblTenpoNM, so a red supplier label does not block its own control.
    ''' </summary>
    Private Function fncCheckHeddaRed(ByVal lbl As Label) As Boolean
        If lbl.Name <> "lblTenpoNM" And lblTenpoNM.BackColor = Color.Red Then
            Return False
        End If
        If lbl.Name <> "lblSiireNM" And lblSiireNM.BackColor = Color.Red Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' すべてのコントロールの GotFocus イベントを処理する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>ステータスバーへのメッセージ表示とコントロールの背景色の設定</remarks>
    Private Sub HeddaControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles txtBiko.GotFocus,
                    txtSDate.GotFocus, txtDenp.GotFocus, txtDDate.GotFocus, txtTenpo.GotFocus, txtTanto.GotFocus,
                    chkItaku.GotFocus, chkPrint.GotFocus, cboKUBUN.GotFocus, txtH_Denp.GotFocus, txtSiire.GotFocus

        Dim mctrl As Control                                'クリックされたボタンインスタンス
        Dim intIndex As Integer

        '値セット中はパス
        If gblnFlgGuidMsg残す = True Then
            gblnFlgGuidMsg残す = False
            GoTo PassGuidMsg
        End If

        ' Tag must hold a number that is a valid index into gudt項目; its strMemo1 becomes the
        ' status-bar message.
        intIndex = CInt(CType(sender, Control).Tag)
        CntFP.mcntFPstrMsg = gudt項目(intIndex).strMemo1              '全部のコントロールのGotFocus処理とする

        '共通へ
        CntFP.cntsubFP_Disp(5)

        mctrl = CType(sender, Control)

        ' Only check boxes are colored on focus; chk_Leave sets them back to Transparent.
        If mctrl.GetType Is GetType(CheckBox) Then
            '色を変える
            mctrl.BackColor = Color.Orange
        End If

PassGuidMsg:
        Exit Sub
    End Sub


    Private Sub chk_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles chkItaku.Leave, chkPrint.Leave
        Dim mctrl As Control                                'クリックされたボタンインスタンス
        mctrl = CType(sender, Control)
        '色を変える
        mctrl.BackColor = Color.Transparent

    End Sub
#End Region

#Region "テキスト出力日付・処理・店舗・仕入先・担当者"
    Private Sub txtTenpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtTenpo.KeyDown

        Dim intIdx As Integer
        Dim lngRtn As Long
        ' Home opens the store search (index 3). A result of -1 means it was closed with ESC, and
        ' then the label is refreshed from the code already typed.
        If e.KeyCode = Keys.Home Then
            intIdx = 3
            lngRtn = fnc検索ByMasterGet(intIdx, lblTenpoNM)
            If -1 < lngRtn Then
                txtTenpo.Text = lngRtn.ToString
            Else
                lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
            End If
        End If

        lblTenpoNM.Refresh()
    End Sub
    Private Sub txtTenpo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtTenpo.DoubleClick, lblTenpoCD.Click
        Dim intIdx As Integer = 3
        Dim lngRtn As Long

        ' A store found in the search moves focus to the supplier box. After ESC the typed code is
        ' looked up again and focus stays on the store box.
        If txtTenpo.Enabled Then
            '検索ｶｰｿﾙ表示
            lngRtn = fnc検索ByMasterGet(intIdx, lblTenpoNM)
            If -1 < lngRtn Then             'ESCキーでなければ
                'リターンキー（選択）を押された場合
                txtTenpo.Text = lngRtn.ToString
                txtSiire.Focus()
            Else
                '手入力中の場合
                lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
                txtTenpo.Focus()
            End If
            lblTenpoNM.Refresh()
        End If

    End Sub
    Private Sub txtSiire_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtSiire.KeyDown

        Dim intIdx As Integer
        Dim lngRtn As Long
        ' After the supplier search (index 8), fncGetSiireInfo is run on the current text whether
        ' or not a value was chosen. When it returns False the label shows "未登録" and the amount is
        ' cleared.
        If e.KeyCode = Keys.Home Then
            intIdx = 8
            lngRtn = fnc検索ByMasterGet(intIdx, lblSiireNM)
            If -1 < lngRtn Then             'ESCキーでなければ
                'リターンキー（選択）を押された場合
                txtSiire.Text = lngRtn.ToString
            End If
            If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then
                lblSiireNM.Text = "未登録"
                lblSOUGAKU.Text = ""
            End If
        End If
    End Sub
    Private Sub txtSiire_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtSiire.DoubleClick, lblSiireCD.Click
        Dim intIdx As Integer = 8
        Dim lngRtn As Long

        If txtSiire.Enabled Then
            '検索ｶｰｿﾙ表示
            lngRtn = fnc検索ByMasterGet(intIdx, lblSiireNM)
            If -1 < lngRtn Then             'ESCキーでなければ
                'リターンキー（選択）を押された場合
                txtSiire.Text = lngRtn.ToString
            End If
            ' Focus moves on to staff only when the supplier is found; otherwise it stays on the
            ' supplier box.
            If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then
                lblSiireNM.Text = "未登録"
                lblSOUGAKU.Text = ""
                txtSiire.Focus()
            Else
                txtTanto.Focus()
            End If
        End If

    End Sub
    Private Sub txtTanto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtTanto.KeyDown

        Dim intIdx As Integer
        Dim lngRtn As Long
        ' Home opens the staff search (index 14); after ESC the name is taken from the typed code.
        If e.KeyCode = Keys.Home Then
            intIdx = 14
            lngRtn = fnc検索ByMasterGet(intIdx, lblTantoNM)
            If -1 < lngRtn Then
                txtTanto.Text = lngRtn.ToString
            Else
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
            End If
            lblTantoNM.Refresh()
        End If
    End Sub
    Private Sub txtTanto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtTanto.DoubleClick, lblTantoCD.Click
        Dim intIdx As Integer = 14
        Dim lngRtn As Long
        If txtTanto.Enabled Then
            '検索ｶｰｿﾙ表示
            lngRtn = fnc検索ByMasterGet(intIdx, lblTantoNM)
            ' A chosen staff code moves focus to remarks; after ESC focus stays on the staff box.
            If -1 < lngRtn Then             'ESCキーでなければ
                'リターンキー（選択）を押された場合
                txtTanto.Text = lngRtn.ToString
                txtBiko.Focus()
            Else
                '手入力中の場合
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
                txtTanto.Focus()
            End If
            lblTantoNM.Refresh()
        End If
    End Sub

#End Region

#Region "cboKUBUN cboTenpo cboSiire cboTanto cboBumon"

    Private Sub cboTenpo_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboTenpo.DropDown

        ' The list is widened by the name label's width while it is open, and DropDownClosed takes
        ' the same width off again, so the two handlers must stay paired.
        cboTenpo.Width += lblTenpoNM.Width
    End Sub

    Private Sub cboTenpo_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboTenpo.DropDownClosed

        cboTenpo.Width -= lblTenpoNM.Width
        txtSiire.Focus()
    End Sub


    Private Sub cboTenpo_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboTenpo.SelectionChangeCommitted

        ' SelectedIndex is used as the row index of gdtbTENPO, so the combo items must be in the
        ' same order as the table rows; CD and NM fill the code box and the label.
        txtTenpo.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("CD").ToString
        lblTenpoNM.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("NM").ToString
        txtSiire.Focus()
    End Sub

    Private Sub cboSiire_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboSiire.DropDown

        cboSiire.Width += lblSiireNM.Width

    End Sub

    Private Sub cboSiire_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboSiire.DropDownClosed

        cboSiire.Width -= lblSiireNM.Width
        txtTanto.Focus()
    End Sub

    Private Sub cboSiire_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboSiire.SelectionChangeCommitted

        ' The name comes from the row first, then fncGetSiireInfo runs; if it fails, the label is
        ' set to "未登録" and the amount is blanked.
        txtSiire.Text = gdtbSIIRE.Rows(cboSiire.SelectedIndex).Item("CD").ToString
        lblSiireNM.Text = gdtbSIIRE.Rows(cboSiire.SelectedIndex).Item("NM").ToString
        If fncGetSiireInfo(fncCheck_CInt(txtSiire.Text)) = False Then
            lblSiireNM.Text = "未登録"
            lblSOUGAKU.Text = ""
        End If
    End Sub


    Private Sub cboTanto_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboTanto.DropDown

        cboTanto.Width += lblTantoNM.Width

    End Sub

    Private Sub cboTanto_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboTanto.DropDownClosed

        cboTanto.Width -= lblTantoNM.Width
        txtBiko.Focus()
    End Sub

    Private Sub cboTanto_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboTanto.SelectionChangeCommitted

        ' Uses the same index-to-row rule as the store list, on gdtbTANTO.
        txtTanto.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("CD").ToString
        lblTantoNM.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("NM").ToString
        txtBiko.Focus()
    End Sub

    Private Sub txtSDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles txtSDate.DoubleClick

        ' subShowCalendar returns True when a date is picked. When the global flag tested here is
        ' set, the processing date is copied to the voucher date before focus moves there.
        If subShowCalendar(sender, Me) Then
            If gbln開成商事 Then
                txtDDate.Text = txtSDate.Text
            End If
            txtDDate.Focus()
        End If
    End Sub

    Private Sub lblSDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles lblSDate.Click
        If subShowCalendar(txtSDate, Me) Then
            If gbln開成商事 Then
                txtDDate.Text = txtSDate.Text
            End If
            txtDDate.Focus()
        End If
    End Sub

    Private Sub txtSDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
     Handles txtSDate.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) Then
                If gbln開成商事 Then
                    txtDDate.Text = txtSDate.Text
                End If
                txtDDate.Focus()
            End If
        End If
        ' Enter sends focus to txtKaiseiDummy, whose Enter handler copies the date when the flag
        ' is set and then moves on to the voucher date.
        If e.KeyCode = Keys.Enter Then
            Me.ActiveControl = txtKaiseiDummy
        End If
    End Sub

    Private Sub txtKaiseiDummy_Enter(sender As Object, e As EventArgs) Handles txtKaiseiDummy.Enter
        If gbln開成商事 Then
            txtDDate.Text = txtSDate.Text
        End If
        ' Setting ActiveControl passes focus straight on, so the dummy box never keeps it.
        Me.ActiveControl = txtDDate
    End Sub

    Private Sub txtDDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles txtDDate.DoubleClick

        ' Picking a voucher date moves focus to the voucher number.
        If subShowCalendar(sender, Me) Then
            txtDenp.Focus()
        End If
    End Sub

    Private Sub lblDDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles lblDDate.Click
        If subShowCalendar(txtDDate, Me) Then
            txtDenp.Focus()
        End If
    End Sub

    Private Sub txtDDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
     Handles txtDDate.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) Then
                txtDenp.Focus()
            End If
        End If
    End Sub

#End Region

#Region "明細部CellContentClick"
    ''' <summary>
    ''' Handles clicks on the CM and delete cells of a detail grid row. The grid row index starts at
    ''' 0 while gudtMeisai is read at intRow + 1, so row 0 maps to entry 1.
    ''' </summary>
    Private Sub mrsMeisai_CellContentClick(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellContentClick
        Dim intRow As Integer = e.RowIndex
        Dim mfrmCM As frmCM
        Dim strWork As String

        'Clickの項目名
        Select Case e.CellName
            Case "CM"
                ' The CM dialog gets the current codes, and they are saved only when it closes
                ' with Yes. The tooltip is then rebuilt from the saved codes. For example, with
                ' CM1 = 0 and CM2 = 5, the text starts with a line break followed by "CM2:" and
                ' the name of code 5.
                mfrmCM = New frmCM(gdtbCM)
                mfrmCM.txtCM1.Text = gudtMeisai(intRow + 1).intCM1.ToString
                mfrmCM.txtCM2.Text = gudtMeisai(intRow + 1).intCM2.ToString
                mfrmCM.ShowDialog()
                If mfrmCM.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    gudtMeisai(intRow + 1).intCM1 = fncCheck_CInt(mfrmCM.txtCM1.Text)
                    gudtMeisai(intRow + 1).intCM2 = fncCheck_CInt(mfrmCM.txtCM2.Text)
                    strWork = ""
                    With gudtMeisai(intRow + 1)
                        If .intCM1 > 0 Then
                            strWork = "CM1:" & fncGetNM_MyTable(gdtbCM, (.intCM1))
                        End If
                        If .intCM2 > 0 Then
                            strWork = strWork & vbNewLine & "CM2:" & fncGetNM_MyTable(gdtbCM, (.intCM2))
                        End If
                    End With
                    mrsMeisai(intRow, "CM").ToolTipText = strWork
                End If
                ' The dialog is shown modally and disposed here after its values are read.
                mfrmCM.Dispose()

            ' The delete flag flips between 0 and 1 in both the cell and gudtMeisai so they stay
            ' in step, and subTotal_Mrs(True) then recomputes the totals.
            Case "chkDelete"
                '削除区分を反転
                If CInt(mrsMeisai(intRow, "chkDelete").Value) = 0 Then
                    mrsMeisai(intRow, "chkDelete").Value = 1
                    gudtMeisai(intRow + 1).intchkDelete = 1
                Else
                    mrsMeisai(intRow, "chkDelete").Value = 0
                    gudtMeisai(intRow + 1).intchkDelete = 0
                End If
                Call subTotal_Mrs(True)
        End Select

    End Sub

#End Region

End Class
