' Validates and stores what the user types into the cells of the mrsMeisai detail grid, writing
' each accepted value into gudtMeisai, whose element index is the grid row plus one.
' fncCheckSet_MrsValue picks a branch by the current cell name, and returns 0 to accept or -1 to
' reject. Product code, department and JAN entries are handed on to fncCell_HINBAN, fncCell_BUMON
' and fncCell_JAN, which read master data and fill several fields of the same row. EnableMRow
' locks or unlocks a row's editable cells. While mblnChk_Cancel is True, most rejections happen
' without a message box.
Imports GrapeCity.Win.MultiRow

Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cell values go through Val, so "12a" is read as 12 and an empty or non-numeric entry as 0.
    ''' Zero is then the empty case, which several branches accept without a master lookup.
    ''' </summary>
    Private Function fncCheckSet_MrsValue(sender As Object, e As GrapeCity.Win.MultiRow.CellValidatingEventArgs) As Integer
        Dim intMROW As Integer = mrsMeisai.CurrentRow.Index

        Dim strVALUE As String = Trim(e.FormattedValue)
        Dim strMSG As String = ""

        Dim intCheck As Integer
        Dim intValue As Integer
        Dim intBUMON As Integer
        Dim intKISETU As Integer
        Dim blnMakerChange As Boolean

        Dim strCheckCELL As String

        '///2018/08/02 行数チェック＆サイズ変更追加（見出し5行考慮）
        If gudtMeisai.Length <= mrsMeisai.RowCount Then
            ' Keeps both arrays ahead of the grid, with spare slots for the one-based row mapping
            ' and rows added later. For example, with 10 rows and a length of 10, the upper bound
            ' becomes 15, which gives 16 elements.
            ReDim Preserve gudtMeisai(mrsMeisai.RowCount + 5)
            ReDim Preserve gudtIniValue(mrsMeisai.RowCount + 5)
        End If

        strCheckCELL = mrsMeisai.CurrentCell.Name

        If strCheckCELL = "JAN" Then
            ' A blank or zero JAN is accepted. If the row held a JAN, that JAN is cleared and the
            ' row's cells are unlocked again.
            If CLng(Val(strVALUE)) = 0 Then
                If gudtMeisai(intMROW + 1).lngJAN > 0 Then
                    gudtMeisai(intMROW + 1).lngJAN = 0
                    EnableMRow(intMROW, True)
                End If
                Return 0
            End If
            intCheck = fncCheckJAN_Tool(strVALUE, mblnChk_Cancel)       '//250217
            If intCheck < 0 Then Return -1
            ' The same JAN on a row with no error flag needs no new lookup. A row with intERR set
            ' is looked up again even when the code is unchanged.
            If gudtMeisai(intMROW + 1).lngJAN = CLng(Val(strVALUE)) And gudtMeisai(intMROW + 1).intERR = 0 Then
                Return 0
            End If

            strMSG = fncCell_JAN(intMROW, CLng(Val(strVALUE)))
            ' This result rejects the entry without showing a message here. Any other non-empty
            ' result is shown, unless mblnChk_Cancel is set.
            If strMSG = gstrMsg仕入先不一致 Then
                '仕入先区分が異なります。{0}
                Return -1

            Else
                If strMSG <> "" Then
                    '//250217
                    If mblnChk_Cancel = False Then
                        MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return -1
                End If
                ' An orange first cell marks a row flagged in error. A JAN that passes turns the
                ' row GreenYellow and clears intERR.
                If mrsMeisai.Rows(intMROW).Cells(0).Style.BackColor = Color.Orange Then
                    Call ChageRowColor(intMROW, Color.GreenYellow)
                    gudtMeisai(intMROW + 1).intERR = 0
                End If

            End If
            mstrNextFocus = "KOSU"
        ElseIf strCheckCELL = "MAKER" Then
            intValue = CInt(Val(strVALUE))

            '///2013/02/14 MSP仕入先の設定によっては、なしの設定を可とする
            If intValue = 0 And gintMakerZero = 1 Then
                'MSP仕入先をコピー
                strVALUE = txtSiire.Text
                ' With gintMakerZero 1, a zero maker takes the supplier text box value. With 2, it
                ' is stored as zero. On the last grid row a zero is accepted but not stored.
                gudtMeisai(intMROW + 1).intMAKER = txtSiire.Text
                Return 0
            ElseIf intValue = 0 And gintMakerZero = 2 Then
                gudtMeisai(intMROW + 1).intMAKER = intValue
                Return 0
            ElseIf intMROW = mrsMeisai.RowCount - 1 And intValue = 0 Then
                Return 0
            End If

            If "未登録" = fncGetNM_MyTable(gdtbMAKER, strVALUE) Then
                strMSG = "このメーカーコードは登録にありません。"
                '//250217
                If mblnChk_Cancel = False Then
                    MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return -1
            End If

            ' The flag is worked out before intMAKER is overwritten, because the old maker is
            ' needed for the comparison.
            blnMakerChange = (gudtMeisai(intMROW + 1).intMAKER <> intValue) And Trim(gudtMeisai(intMROW + 1).strHINBAN) <> ""

            gudtMeisai(intMROW + 1).intMAKER = intValue
            ' With tab order 1, changing the maker on a row that already has a product code runs
            ' that code through fncCell_HINBAN again. Passing False skips its unchanged-code
            ' shortcut, so the master read and tax setup happen again.
            If gintTabOrder = 1 And blnMakerChange Then
                If 0 <> fncCell_HINBAN(intMROW, gudtMeisai(intMROW + 1).strHINBAN, False) Then
                    Return -1
                End If
            End If

        ElseIf strCheckCELL = "HINBAN" Then
            If strVALUE = "" Then
                gudtMeisai(intMROW + 1).strHINBAN = ""
                Return 0
            Else
                ' Only tab order 0 skips an unchanged product code here. With tab order 1,
                ' fncCell_HINBAN decides whether to skip it.
                If gintTabOrder = 0 And gudtMeisai(intMROW + 1).strHINBAN = strVALUE Then
                    Return 0
                End If
                If fncCell_HINBAN(intMROW, strVALUE, True) <> 0 Then
                    Return -1
                End If
            End If

        ElseIf strCheckCELL = "BUMON" Then

            intBUMON = CInt(Val(strVALUE))
            'update-20032 see 09.12.08
            If intMROW = mrsMeisai.RowCount - 1 And intBUMON = 0 Then
                ' A zero department is accepted only on the last grid row, which is the open entry
                ' row.
                Return 0
            Else
                ' An unchanged positive department skips the master read. Zero outside the last
                ' row still goes to fncCell_BUMON and is refused there if not registered.
                If gudtMeisai(intMROW + 1).intBUMON = intBUMON And 0 < intBUMON Then
                    Return 0
                Else
                    If fncCell_BUMON(intMROW, intBUMON) <> 0 Then
                        Return -1
                    End If
                End If
            End If


        ElseIf strCheckCELL = "JAN_NM" Then
            gudtMeisai(intMROW + 1).strNAME = strVALUE

        ElseIf strCheckCELL = "COLOR" Then
            ' In name mode the text is kept as typed. In code mode a code that is not registered
            ' is rejected silently, without a message box.
            If gblnColorNameType Then
                gudtMeisai(intMROW + 1).strCOLONAME = strVALUE
            Else
                intValue = CInt(Val(strVALUE))
                If intValue = 0 OrElse "未登録" <> fncGetNM_MyTable(gdtbColor, intValue) Then
                    gudtMeisai(intMROW + 1).intCOLONO = intValue
                Else
                    Return -1
                End If
            End If

        ElseIf strCheckCELL = "SIZE" Then
            If gblnSizeNameType Then
                gudtMeisai(intMROW + 1).strSIZENAME = strVALUE
            Else
                intValue = CInt(Val(strVALUE))
                If intValue = 0 OrElse "未登録" <> fncGetNM_MyTable(gdtbSIZE, intValue) Then
                    gudtMeisai(intMROW + 1).intSIZENO = intValue '20130107
                Else
                    Return -1
                End If
            End If

        ElseIf strCheckCELL = "TEIKA" Then
            ' The price is written to both the tag price and the row price, so the two always
            ' match after an edit.
            gudtMeisai(intMROW + 1).decTAGTEIKA = CDec(Val(strVALUE))
            gudtMeisai(intMROW + 1).decTEIKA = CDec(Val(strVALUE))


        ElseIf strCheckCELL = "KOSU" Then
            gudtMeisai(intMROW + 1).decKOSU = CDec(Val(strVALUE))
            ' In new mode the label count follows the quantity until it is given its own value.
            ' For example, a quantity of 12 sets it to 12, while 15000 or a negative quantity
            ' leaves it at 0.
            If gudtMeisai(intMROW + 1).decTAGKOSU = 0 And genmMode = 処理Mode.新規 And _
                0 < gudtMeisai(intMROW + 1).decKOSU And gudtMeisai(intMROW + 1).decKOSU < 10000 Then
                gudtMeisai(intMROW + 1).decTAGKOSU = gudtMeisai(intMROW + 1).decKOSU
            End If

            ' Typing a quantity on the last row adds one row while the count is at or below
            ' gintMAX仕入伝票行. With a limit of 20, a grid of 20 rows grows to 21. The resize at the
            ' top then keeps the arrays ahead of the new row.
            If (intMROW + 1 = mrsMeisai.RowCount) AndAlso (mrsMeisai.RowCount <= gintMAX仕入伝票行) Then
                mrsMeisai.RowCount += 1
            End If

        ElseIf strCheckCELL = "DKIN" Then
            Call subCell_DKIN(intMROW, CDec(Val(strVALUE)))

        ElseIf strCheckCELL = "UKIN" Then
            Call subCell_UKIN(intMROW, CDec(Val(strVALUE)))

        ElseIf strCheckCELL = "UKINS" Then
            Call subCell_UKINS(intMROW, CDec(Val(strVALUE)))

        ElseIf strCheckCELL = "KISETU" Then
            intKISETU = CInt(Val(strVALUE))
            If intKISETU = 0 Then
                gudtMeisai(intMROW + 1).intKISETU = intKISETU
                Return 0
            End If
            ' The lookup uses the trimmed text, but the stored season is the Val-converted
            ' integer.
            If "未登録" = fncGetNM_MyTable(gdtb季節, strVALUE) Then
                strMSG = "この季節コードは登録にありません。"
                '//250217
                If mblnChk_Cancel = False Then
                    MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return -1
            Else
                gudtMeisai(intMROW + 1).intKISETU = intKISETU
            End If

        ElseIf strCheckCELL = "TAG" Then
            intValue = CInt(Val(strVALUE))
            ' A zero label is stored as 0. It becomes 1 when the Boolean flag tested next is True
            ' or when tab order is 1.
            If intValue = 0 Then
                gudtMeisai(intMROW + 1).intLABELNO = 0
                If gbln開成商事 = True Or gintTabOrder = 1 Then
                    gudtMeisai(intMROW + 1).intLABELNO = 1
                End If
                Return 0
            Else
                ' Each glstLayOut entry is trimmed and read with Val. The first entry equal to the
                ' typed value is taken. Because of the 0 < test, a negative value never matches.
                For Each str As String In glstLayOut
                    If 0 < intValue AndAlso intValue = CInt(Val(Trim(str))) Then
                        gudtMeisai(intMROW + 1).intLABELNO = intValue
                        Return 0
                    End If
                Next
                strMSG = "このラベルコードは登録にありません。"
                '//250217
                If mblnChk_Cancel = False Then
                    MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return -1
            End If

        ElseIf strCheckCELL = "MAISU" Then
            gudtMeisai(intMROW + 1).decTAGKOSU = CDec(Val(strVALUE))

        ElseIf strCheckCELL = "BUDUMIP" Then
            Call subCell_BUDUMIP(intMROW, CDec(Val(strVALUE)))
        ElseIf strCheckCELL = "BUDUMIKIN" Then
            Call subCell_BUDUMIKIN(intMROW, CInt(Val(strVALUE)))

        End If


        Return 0
    End Function

    ''' <summary>
    ''' Locks (False) or unlocks (True) the edit cells of one row. Enabled and Selectable are set
    ''' together under the same conditions, so a locked cell can neither be edited nor reached by
    ''' focus.
    ''' </summary>
    Private Sub EnableMRow(ByVal intMRow As Integer, ByVal blnEnable As Boolean)
        Dim strJAN As String
        '********　ENBALE　*******'
        If gintTabOrder = 1 And blnEnable = False Then
        Else
            ' With tab order 1, locking leaves MAKER and HINBAN open, and BUMON likewise, but
            ' unlocking always opens them.
            mrsMeisai(intMRow, "MAKER").Enabled = blnEnable
            mrsMeisai(intMRow, "HINBAN").Enabled = blnEnable
        End If
        If gbln開成商事 = False Then
            If gintTabOrder = 1 And blnEnable = False Then
            Else
                mrsMeisai(intMRow, "BUMON").Enabled = blnEnable
            End If
        End If

        ' JAN_NM and DKIN change only on unlock, or in new mode with tab order 0 and gblnDraroTix
        ' off.
        If blnEnable Or (genmMode = 処理Mode.新規 And gintTabOrder = 0 And gblnDraroTix = False) Then
            '標準の場合　JAN_NMを常に使用不可にする　-->　名称の変更は不可
            '2012/02/23 変更後ジーパン・標準の場合Enable=Trueにする↓
            mrsMeisai(intMRow, "JAN_NM").Enabled = blnEnable
            If Not blnEnable Then
                strJAN = gudtMeisai(intMRow + 1).lngJAN.ToString
                ' When locking, DKIN is locked only if the JAN is 0, or is 13 digits long and its
                ' first two digits equal the text of gintJan1Hedda. Any other JAN leaves DKIN as
                ' it was.
                If strJAN = "0" OrElse (Len(strJAN) = 13 AndAlso strJAN.Substring(0, 2) = gintJan1Hedda.ToString) Then                '20110307
                    mrsMeisai(intMRow, "DKIN").Enabled = blnEnable
                End If
            Else
                mrsMeisai(intMRow, "DKIN").Enabled = blnEnable
            End If
        End If
        mrsMeisai(intMRow, "COLOR").Enabled = blnEnable
        mrsMeisai(intMRow, "SIZE").Enabled = blnEnable
        mrsMeisai(intMRow, "TEIKA").Enabled = blnEnable
        mrsMeisai(intMRow, "KISETU").Enabled = blnEnable

        '********　FOCUS　*******'
        If gintTabOrder = 1 And blnEnable = False Then
        Else
            mrsMeisai(intMRow, "MAKER").Selectable = blnEnable
            mrsMeisai(intMRow, "HINBAN").Selectable = blnEnable
        End If
        If gbln開成商事 = False Then
            If gintTabOrder = 1 And blnEnable = False Then
            Else
                mrsMeisai(intMRow, "BUMON").Selectable = blnEnable
            End If
        End If

        If blnEnable Or (genmMode = 処理Mode.新規 And gintTabOrder = 0 And gblnDraroTix = False) Then
            '標準の場合　JAN_NMを常に使用不可にする　-->　名称の変更は不可
            '2012/02/23 変更後ジーパン・標準の場合Enable=Trueにする↓
            mrsMeisai(intMRow, "JAN_NM").Selectable = blnEnable
            If Not blnEnable Then
                strJAN = gudtMeisai(intMRow + 1).lngJAN.ToString
                If strJAN = "0" OrElse (Len(strJAN) = 13 AndAlso strJAN.Substring(0, 2) = gintJan1Hedda.ToString) Then
                    mrsMeisai(intMRow, "DKIN").Selectable = blnEnable
                End If
            Else
                mrsMeisai(intMRow, "DKIN").Selectable = blnEnable
            End If
        End If

        mrsMeisai(intMRow, "COLOR").Selectable = blnEnable
        mrsMeisai(intMRow, "SIZE").Selectable = blnEnable
        mrsMeisai(intMRow, "TEIKA").Selectable = blnEnable
        mrsMeisai(intMRow, "KISETU").Selectable = blnEnable

        ' Only odd rows change their gradient style, which marks locked cells with a horizontal
        ' gradient. Even rows return here, with Enabled and Selectable already set.
        If intMRow Mod 2 = 0 Then
            Exit Sub
        Else
            If blnEnable Then
                mrsMeisai(intMRow, "MAKER").Style.GradientStyle = GradientStyle.None
                mrsMeisai(intMRow, "HINBAN").Style.GradientStyle = GradientStyle.None
                mrsMeisai(intMRow, "BUMON").Style.GradientStyle = GradientStyle.None
                If blnEnable Or genmMode = 処理Mode.新規 Then
                    mrsMeisai(intMRow, "JAN_NM").Style.GradientStyle = GradientStyle.None
                    mrsMeisai(intMRow, "DKIN").Style.GradientStyle = GradientStyle.None
                End If
                mrsMeisai(intMRow, "COLOR").Style.GradientStyle = GradientStyle.None
                mrsMeisai(intMRow, "SIZE").Style.GradientStyle = GradientStyle.None
                mrsMeisai(intMRow, "TEIKA").Style.GradientStyle = GradientStyle.None
                mrsMeisai(intMRow, "KISETU").Style.GradientStyle = GradientStyle.None

            Else
                'vs2008(Constants.vbHatch)を使用すると現状環境だと高負荷かかる為cleを使用
                mrsMeisai(intMRow, "MAKER").Style.GradientStyle = GradientStyle.Horizontal
                ' MAKER, HINBAN and BUMON get the gradient whatever the tab order. JAN_NM and DKIN
                ' get it only in new mode with tab order 0.
                mrsMeisai(intMRow, "HINBAN").Style.GradientStyle = GradientStyle.Horizontal
                mrsMeisai(intMRow, "BUMON").Style.GradientStyle = GradientStyle.Horizontal
                If blnEnable Or (genmMode = 処理Mode.新規 And gintTabOrder = 0) Then
                    '標準の場合　JAN_NMを常に使用不可にする　-->　名称の変更は不可
                    '2012/02/23 変更後ジーパン・標準の場合Enable=Trueにする↓
                    mrsMeisai(intMRow, "JAN_NM").Style.GradientStyle = GradientStyle.Horizontal
                    mrsMeisai(intMRow, "DKIN").Style.GradientStyle = GradientStyle.Horizontal
                End If
                mrsMeisai(intMRow, "COLOR").Style.GradientStyle = GradientStyle.Horizontal
                mrsMeisai(intMRow, "SIZE").Style.GradientStyle = GradientStyle.Horizontal
                mrsMeisai(intMRow, "TEIKA").Style.GradientStyle = GradientStyle.Horizontal
                mrsMeisai(intMRow, "KISETU").Style.GradientStyle = GradientStyle.Horizontal
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores a product code on the row and, when CheckHinban returns 1, sets up its tax division
    ''' and locks the key cells. Any other CheckHinban result leaves the stored code in place and
    ''' still returns 0.
    ''' </summary>
    Private Function fncCell_HINBAN(ByVal intMRow As Integer, ByVal strHINBAN As String, _
                                    ByVal blnFromHINBAN As Boolean) As Integer

        ' This message is shown even while mblnChk_Cancel is set.
        If fncCheck_2ByteStr(strHINBAN) Then
            MessageBox.Show("全角文字は使用出来ません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End If

        '20120315 商品コード連続入力対応.
        If gudtMeisai(intMRow + 1).strHINBAN = Trim(strHINBAN) And blnFromHINBAN Then
            ' This shortcut applies only when called from the HINBAN cell, so that the same code
            ' can be entered again without repeating the lookup.
            Return 0
        End If

        gudtMeisai(intMRow + 1).strHINBAN = strHINBAN
        If CheckHinban(strHINBAN, intMRow) = 1 Then
            ' Tax division 9 is replaced with the department's purchase tax from the department
            ' master. If the department is not registered, the code is rejected after it has
            ' already been stored on the row.
            If gudtMeisai(intMRow + 1).intTAXKUBN = 9 Then
                '部門マスタKEY情報セット
                gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {} '//250225
                gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                gobjBumon.mudtBUMON(0).mintCD = gudtMeisai(intMRow + 1).intBUMON
                '部門マスタINFO読込
                If gobjBumon.fnc部門_get() = True Then
                    gudtMeisai(intMRow + 1).intTAXKUBN = gobjBumon.mudtBUMON(0).mintSIRTAX
                Else
                    MessageBox.Show("該当の部門コードの登録がありません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return -1
                End If
            End If
            '部門マスタから仕入区分をセット'
            If Not lblSOUGAKU.Text.Trim() = "" And gudtMeisai(intMRow + 1).intTAXKUBN <> 2 Then '内税で、内外税でない
                ' When lblSOUGAKU shows a total, every tax division except 2 is forced to 1.
                ' fncCell_BUMON uses the same rule.
                gudtMeisai(intMRow + 1).intTAXKUBN = 1
            End If


            ' With tab order 0, an accepted product code locks MAKER, HINBAN and BUMON so the row
            ' key cannot be changed afterwards.
            If gintTabOrder = 0 Then
                mrsMeisai.Item(intMRow, "MAKER").Enabled = False
                mrsMeisai.Item(intMRow, "HINBAN").Enabled = False
            End If
            If gbln開成商事 = False And gintTabOrder = 0 Then
                mrsMeisai.Item(intMRow, "BUMON").Enabled = False
            End If


            mstrNextFocus = "JAN_NM"
        End If

        Return 0
    End Function


    ''' <summary>
    ''' Checks a department against the department master and the consignment check box, then loads
    ''' its name, budget values and tax division into the row. It returns 0 on success and -1 after
    ''' any error message.
    ''' </summary>
    Private Function fncCell_BUMON(ByVal intMRow As Integer, ByVal intBUMON As Integer) As Integer
        ' Starts at -1 so that every path which does not reach a successful read returns a
        ' rejection.
        Dim intWk As Integer = -1
        Dim intSIRTAX As Integer

        Dim errmsg As String = ""

        '日付用
        Dim intDate As Integer
        intDate = fncCheck_CInt(txtDDate.Text)

        ' gobjBumon is shared with fncCell_HINBAN. Its one-element key array is rebuilt before
        ' every read so that no earlier key is left behind.
        gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}

        gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
        gobjBumon.mudtBUMON(0).mintCD = intBUMON

        If gobjBumon.fnc部門_get() = True Then
            ' A checked chkItaku accepts only departments with mintIKUBN not 0. An unchecked box
            ' rejects departments with mintIKUBN 1.
            If chkItaku.Checked = True AndAlso _
                        gobjBumon.mudtBUMON(0).mintIKUBN = 0 Then
                errmsg = "委託商品ではありません。 登録出来ません。"
            ElseIf chkItaku.Checked = False AndAlso _
                        gobjBumon.mudtBUMON(0).mintIKUBN = 1 Then
                errmsg = "委託商品です。 登録出来ません。"
            Else
                gudtMeisai(intMRow + 1).intBUMON = intBUMON

                ' The department name replaces the row name only when that name is blank or
                ' gbln部門名優先 is set.
                If Trim(gudtMeisai(intMRow + 1).strNAME) = "" Or gbln部門名優先 Then
                    gudtMeisai(intMRow + 1).strNAME = gobjBumon.mudtBUMON(0).mstrNM

                End If

                intWk = 0

                If Not lblSOUGAKU.Text.Trim() = "" And gobjBumon.mudtBUMON(0).mintSIRTAX <> 2 Then
                    intSIRTAX = 1
                Else
                    intSIRTAX = gobjBumon.mudtBUMON(0).mintSIRTAX
                End If
                '2012/10/24 部門マスタから予算消化関連項目を取得
                gudtMeisai(intMRow + 1).decBUDUMI_P = gobjBumon.mudtBUMON(0).mdecBUDUMIP
                ' Both budget pairs start from the master value and the update flag is reset, so
                ' any earlier budget edit on this row is discarded.
                gudtMeisai(intMRow + 1).decBUDUMI_P1 = gobjBumon.mudtBUMON(0).mdecBUDUMIP
                gudtMeisai(intMRow + 1).decBUDUMI_KIN = gobjBumon.mudtBUMON(0).mdecBUDUMIKIN
                gudtMeisai(intMRow + 1).decBUDUMI_KIN1 = gobjBumon.mudtBUMON(0).mdecBUDUMIKIN
                gudtMeisai(intMRow + 1).intBUDUMI_FLG = 0               '更新フラグ初期化

                With gudtMeisai(intMRow + 1)
                    .intTAXKUBN = intSIRTAX

                    ' The tax division decides which amount is derived. 0 computes the
                    ' tax-inclusive amount from decDKIN, 1 computes decDKIN from the inclusive
                    ' amount, and 2 copies the amount unchanged. The date comes from txtDDate.
                    Select Case .intTAXKUBN
                        Case Is = 0 ' 外税
                            .decDKINS = fncGet税込額(.decDKIN, gint端数処理, intBUMON, intDate)
                        Case Is = 1 ' 内税
                            .decDKIN = fncGet税抜額(.decDKINS, gint端数処理, intBUMON, intDate)
                        Case Is = 2 ' 内外税
                            .decDKIN = .decDKINS
                        Case Else
                            ' This error still returns -1, but the department and name have
                            ' already been written to the row.
                            errmsg = "税区分データが不正です。  SIRTAX = " & .intSIRTAX.ToString
                    End Select

                End With

            End If
        Else
            errmsg = gstrMsg部門未登録
        End If

        If errmsg <> "" Then
            '//250217
            If mblnChk_Cancel = False Then
                MessageBox.Show(errmsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            intWk = -1
        End If

        Return intWk
    End Function


End Class
