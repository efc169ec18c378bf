' Event handlers for the slip-detail MultiRow grid mrsMeisai. They show a guide message for each
' cell, limit how many rows can be entered, and handle key and double-click shortcuts in the cell
' editor. They also open lookup dialogs through fncShowMaster and validate edited cells. Grid row
' n maps to gudtMeisai(n + 1), so every array access adds one to the grid index. A cell change
' that succeeds ends with subDisp_MeisaiArray for that row and then subTotal_Mrs, so the display
' and totals follow the array.
Imports NnsTextBox.modMain
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Data


Partial Public Class frmH0322MH

#Region " メンバー変数 "
    Inherits System.Windows.Forms.Form

#End Region

#Region " マルチロー関連 "

    ''' <summary>
    ''' Enter時の前後処理 （Enter時に前行確定）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mrsMeisai_CellEnter(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles mrsMeisai.CellEnter
        ' CellValidating sets this flag to True when it rejects a value, so it is cleared on each
        ' cell entry.
        mblnFlgMrsNG = False  'Enter時validating内のEnd確定を無効

        '最大行チェック
        If gintMAX仕入伝票行 <= e.RowIndex Then
            MessageBox.Show("登録は最大 " & gintMAX仕入伝票行 & "行までです。  追加出来ません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SelectionActions.MoveToPreviousRow.Execute(mrsMeisai)
        End If

        'Enter時の次Focus移動
        If mstrNextFocus <> "" Then
            mrsMeisai.CurrentCellPosition = New CellPosition(e.RowIndex, mstrNextFocus)
            mstrNextFocus = ""
        End If

        ' Only the guide text is chosen here, and it is shown by cntsubFP_Disp at the end. Cells
        ' not listed keep the previous message.
        Select Case (mrsMeisai.CurrentCell.Name)
            Case "CM"
                CntFP.mcntFPstrMsg = "タグのコメント文を登録します。"
            Case "JAN"
                CntFP.mcntFPstrMsg = "商品コードを入力して下さい。入力しない場合は自動付番されます。"
            Case "MAKER"
                CntFP.mcntFPstrMsg = "メーカーコードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ でブランド一覧"
            Case "HINBAN"
                CntFP.mcntFPstrMsg = "品番コードを入力して下さい。"
            Case "BUMON"
                CntFP.mcntFPstrMsg = "部門コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で部門一覧"
            Case "JAN_NM"
                CntFP.mcntFPstrMsg = "商品名を入力して下さい。"
            Case "COLOR"
                ' In name mode colour is typed as free text. Otherwise a number is typed or chosen
                ' with Shift and the arrow keys, which also decides whether fncShowMaster offers a
                ' lookup.
                If gblnColorNameType = True Then
                    CntFP.mcntFPstrMsg = "カラー名称を入力して下さい。"
                Else
                    CntFP.mcntFPstrMsg = "カラー番号を入力するか、shift ＋ ↑ ↓で 選択"
                End If
            Case "SIZE"
                If gblnSizeNameType = True Then
                    CntFP.mcntFPstrMsg = "サイズ名称を入力して下さい。"
                Else
                    CntFP.mcntFPstrMsg = "サイズ番号を入力するか、shift ＋ ↑ ↓で 選択"
                End If
            Case "TEIKA"
                CntFP.mcntFPstrMsg = "定価を入力して下さい。"
            Case "KOSU"
                CntFP.mcntFPstrMsg = "数量を入力して下さい。"
            Case "DKIN"
                CntFP.mcntFPstrMsg = "素原価を確認、入力して下さい。"

            Case "UKIN"
                CntFP.mcntFPstrMsg = "税抜の売単価を確認、入力して下さい。"

            Case "UKINS"
                CntFP.mcntFPstrMsg = "税込の売単価を確認、入力して下さい。"
            Case "KISETU"
                CntFP.mcntFPstrMsg = "季節コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で一覧"
            Case "TAG"
                ' For KUBUN indexes 1 or 3, the current row's label number and tag count are
                ' cleared and focus moves to the JAN cell of the next grid row, so the tag is
                ' never entered.
                If (cboKUBUN.SelectedIndex = 1 Or cboKUBUN.SelectedIndex = 3) Then
                    gudtMeisai(e.RowIndex + 1).intLABELNO = 0
                    gudtMeisai(e.RowIndex + 1).decTAGKOSU = 0
                    mrsMeisai.CurrentCellPosition = New CellPosition(e.RowIndex + 1, "JAN")
                End If
                CntFP.mcntFPstrMsg = "タグ種別コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で一覧"
            Case "MAISU"
                CntFP.mcntFPstrMsg = "タグの印刷枚数を確認、入力して下さい。"
            Case "chkDelete"
                ' The check-box hint depends on the mode: a new slip only drops the row, while an
                ' existing slip deletes it.
                If genmMode = 処理Mode.新規 Then
                    CntFP.mcntFPstrMsg = "この行を取り消す（登録しない）場合、チェックして下さい"
                Else
                    CntFP.mcntFPstrMsg = "この行を削除する場合、チェックして下さい"
                End If
            Case "BUDUMIP"
                CntFP.mcntFPstrMsg = "％歩積みを確認、入力して下さい。"
            Case "BUDUMIKIN"
                CntFP.mcntFPstrMsg = "金額歩積みを確認、入力して下さい。"
        End Select

        CntFP.cntsubFP_Disp(5)
    End Sub

    ''' <summary>
    ''' マルチロー　編集コントロール上でのキー処理制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditingControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The editor can raise keys after the grid has lost its current row, and the code below
        ' reads CurrentRow.Index.
        If (Me.mrsMeisai.CurrentRow Is Nothing) Then Exit Sub

        Dim intRow As Integer

        Debug.WriteLine(e.KeyCode)

        Select Case e.KeyCode

            ' This empty case stops the arrow keys from reaching any other case of this Select.
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down  'NumericのUpDownの矢印ｷｰにて動作しないように対応

            Case Keys.Add, Keys.Oemplus    '+キー
                intRow = Me.mrsMeisai.CurrentRow.Index
                ' Plus copies the row above into an empty row. It applies only on the JAN cell,
                ' not on the first row, and only when the quantity and the typed JAN are both
                ' zero. For grid row 2, gudtMeisai(2) is copied into gudtMeisai(3).
                If Me.mrsMeisai.CurrentCell.Name = "JAN" AndAlso intRow > 0 AndAlso gudtMeisai(intRow + 1).decKOSU = 0 AndAlso _
                    CLng(DirectCast(sender, System.Windows.Forms.NumericUpDown).Value) = 0 Then
                    '上の行の内容をコピーする。
                    gudtMeisai(intRow + 1) = gudtMeisai(intRow)
                    '値を消す
                    gudtMeisai(intRow + 1).decKOSU = 0
                    ' Quantity and JAN are cleared so the copied row does not duplicate the item
                    ' code or count.
                    gudtMeisai(intRow + 1).lngJAN = 0

                    DirectCast(sender, System.Windows.Forms.NumericUpDown).Value = gudtMeisai(intRow + 1).lngJAN

                    ' Handled keeps the plus sign out of the numeric editor.
                    e.Handled = True
                    SelectionActions.MoveToNextCell.Execute(Me.mrsMeisai)
                End If

            Case Keys.Home  'Home キー
                ' fncShowMaster returns -1 when nothing was chosen. A result of 0 or more,
                ' including the 0 from a JAN or part-number pick, redisplays the row and
                ' recalculates totals.
                If -1 < fncShowMaster(sender, False) Then
                    e.Handled = True
                    Call subDisp_MeisaiArray(Me.mrsMeisai.CurrentRow.Index)
                    Call subTotal_Mrs(True)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' ダブルクリックでのマスター表示
    ''' </summary>
    Private Sub EditingControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A double-click does the same work as Home, but no key event needs to be marked as
        ' handled.
        If -1 < fncShowMaster(sender, True) Then
            Call subDisp_MeisaiArray(Me.mrsMeisai.CurrentRow.Index)
            Call subTotal_Mrs(True)
        End If
    End Sub

    ''' <summary>
    ''' マスター照会
    ''' </summary>
    ''' <returns>選択番号（明示的にマスター選択のみ)</returns>
    Private Function fncShowMaster(ByRef sender As Object, Optional ByVal blnDoubleClick As Boolean = False) As Integer
        Dim intMasterId As Integer              'マスターID
        Dim intRet As Integer = -1              '選択結果

        'データグリッドが0行の時
        If Me.mrsMeisai.RowCount <= 0 Then
            ' With no rows there is no current cell to look up, so -1 is returned at once.
            Return intRet
        End If
        'ポイント部
        Dim intRow As Integer = Me.mrsMeisai.CurrentRow.Index

        ' JAN, HINBAN and TAG open their own dialogs and return early. The other listed cells only
        ' set intMasterId for the shared lookup after the Select, and any other cell returns -1.
        Select Case Me.mrsMeisai.CurrentCell.Name
            Case "JAN"
                With gFrmSyohn_Get
                    .mintInKaisya = gintIni会社    '会社
                    .mintInTenpo = fncCheck_CInt(txtTenpo.Text)    '店舗CD
                    ' With the store lock set to 1, the store code is set to 0 instead of the
                    ' entered store.
                    If gintSyohnTenpoLock = 1 Then .mintInTenpo = 0

                    '***カラー選択種別
                    .mblnInColorNameType = gblnColorNameType

                    '***ｻｲｽﾞ選択種別
                    .mblnInSizeNameType = gblnSizeNameType

                    .mbln初期表示 = False

                    .ShowDialog()   'MasterGet起動
                    Me.Refresh()
                    Me.ActiveControl = Me.mrsMeisai
                    ' The chosen code goes into the editor and not the array, so it is stored when
                    ' the cell is validated.
                    If .mblnOutFlag Then
                        DirectCast(sender, System.Windows.Forms.NumericUpDown).Value = .mlngOutCD
                        SelectionActions.MoveToNextCell.Execute(Me.mrsMeisai)
                        Return 0
                    End If
                End With
                Return intRet

            Case "MAKER"
                intMasterId = 9
            Case "HINBAN"
                Dim strSQL As String
                Dim strHinban As String = DirectCast(sender, System.Windows.Forms.TextBox).Text
                Dim intMaker As Integer
                Dim dtHACY As DataTable
                Dim lngJAN As Long
                Dim strProcess As String
                Dim objJanList As frmJanList

                ' The maker comes from the current row's record, so the part-number search is
                ' limited to that row's maker.
                intMaker = gudtMeisai(Me.mrsMeisai.CurrentRow.Index + 1).intMAKER
                strSQL = MakeSQLJanList(strHinban, intMaker)
                dtHACY = New DataTable
                lngJAN = 0

                intRet = gobjHACY.FncSQL_DataTable_EXEC(strSQL, dtHACY)
                ' A single hit is taken directly unless gbln開成商事 is set. Several hits, or a single
                ' hit when the flag is set, open frmJanList. A result of zero or less leaves
                ' lngJAN at 0.
                If intRet = 1 And gbln開成商事 = False Then
                    lngJAN = dtHACY.Rows(0)("JAN")
                ElseIf 0 < intRet Then
                    objJanList = New frmJanList(strHinban, dtHACY)

                    objJanList.ShowDialog()
                    Me.Refresh()
                    Me.ActiveControl = Me.mrsMeisai
                    With objJanList
                        '単品の場合
                        If 0 < .glngSelectedJan Then
                            '選択JANコードセット
                            lngJAN = .glngSelectedJan
                        End If
                    End With
                    objJanList.Dispose()
                End If
                ' A JAN found here is written to the JAN cell and processed at once by
                ' fncCell_JAN, instead of waiting for validation.
                If 0 < lngJAN Then
                    Me.mrsMeisai(intRow, "JAN").Value = lngJAN
                    strProcess = fncCell_JAN(intRow, lngJAN)
                    '20191106 インボイス対応 -------------------------------------------------------------------------start
                    If strProcess = gstrMsg仕入先不一致 Then
                        Return -1
                    Else
                        If strProcess <> "" Then
                            If mblnChk_Cancel = False Then
                                MessageBox.Show(strProcess, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                            Return -1
                        End If
                    End If
                    '20191106 インボイス対応 -------------------------------------------------------------------------end
                    If Me.mrsMeisai.Rows(intRow).Cells(0).Style.BackColor = Color.Orange Then
                        Call ChageRowColor(intRow, Color.GreenYellow)
                        gudtMeisai(intRow + 1).intERR = 0
                    End If
                Else
                    ' When no JAN was found or chosen, the cursor simply moves on, and 0 is still
                    ' returned.
                    SelectionActions.MoveToNextCell.Execute(Me.mrsMeisai)
                End If
                Return 0
            Case "BUMON"
                intMasterId = 5

            Case "COLOR"
                ' In name mode there is no colour list to open, so -1 is returned and callers do
                ' nothing.
                If gblnColorNameType = True Then
                    Return -1
                Else
                    intMasterId = 138
                End If

            Case "SIZE"
                If gblnSizeNameType = True Then Return -1
                intMasterId = 136

            Case "KISETU"
                intMasterId = 133

            Case "TAG"
                frmLabelList.ShowDialog()
                Me.Refresh()
                If 0 < frmLabelList.gintOutLabel Then
                    DirectCast(sender, System.Windows.Forms.NumericUpDown).Value = frmLabelList.gintOutLabel
                    SelectionActions.MoveToNextCell.Execute(Me.mrsMeisai)
                End If
                ' The label number is returned even when it is 0 or less, so callers refresh the
                ' row whenever it is at least 0.
                Return frmLabelList.gintOutLabel
            Case Else
                Return intRet
        End Select

        intRet = fnc検索ByMasterGet(intMasterId, Nothing)
        ' A result of 0 or more is written as text into the editor. It is saved to the row later,
        ' when the cell is validated.
        If 0 <= intRet Then
            DirectCast(sender, System.Windows.Forms.Control).Text = intRet.ToString
            SelectionActions.MoveToNextCell.Execute(Me.mrsMeisai)
        End If

        Return intRet
    End Function

    ''' <summary>
    '''  マルチローのキー項目入力（書式変換・入力変換等)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mrsMeisai_CellValidating(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellValidatingEventArgs) Handles mrsMeisai.CellValidating
        ' The row index is saved before EndEdit, so the array refresh uses the row that was
        ' validated.
        Dim mintRow As Integer = Me.mrsMeisai.CurrentRow.Index

        ' fncCheckSet_MrsValue returns 0 to accept the value, and the edit is then committed,
        ' shown and totalled. Any other result rejects the value unless mblnChk_Cancel is set.
        Select Case fncCheckSet_MrsValue(sender, e)
            Case 0
                mrsMeisai.EndEdit()
                '### [2014/03/05] - BEGIN ###
                Call subDisp_MeisaiArray(mintRow)
                Call subTotal_Mrs(True)
                '### [2014/03/05] - END ###
            Case 1
                If mblnChk_Cancel = False Then
                    ' Cancelling keeps the cursor in the invalid cell. mblnFlgMrsNG then stays
                    ' True until the next CellEnter clears it.
                    e.Cancel = True
                    txtGoukei.Focus()
                    mrsMeisai.Focus()
                    '### [2014/03/09] - BEGIN ###
                    mblnFlgMrsNG = True
                    '### [2014/03/09] - END ###
                End If
            Case Else
                If mblnChk_Cancel = False Then
                    e.Cancel = True
                    mrsMeisai.Focus()
                    '### [2014/03/09] - BEGIN ###
                    mblnFlgMrsNG = True
                    '### [2014/03/09] - END ###
                End If
        End Select
    End Sub
#End Region

End Class
