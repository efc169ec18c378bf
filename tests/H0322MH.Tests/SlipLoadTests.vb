Imports H0322MH

''' <summary>Change and delete mode: loading a purchase slip or an order slip.</summary>
<Collection("UI")>
Public Class SlipLoadTests
    Implements IDisposable

    ''' <summary>
    ''' This field is not ReadOnly because each test opens the form itself, some with SQL handed to
    ''' Open. Dispose closes whatever was opened.
    ''' </summary>
    Private mfrm As frmH0322MH

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    ''' <summary>Registers a new slip of supplier 100 with one line (JAN 4901234567894, qty 2) and returns its number.</summary>
    Private Function RegisterSlip() As String
        StartSlip(mfrm)
        Dim strDenp = Run(Function() mfrm.txtDenp.Text)
        ' The first Enter types the JAN and the second the quantity.
        Enter("4901234567894") : Enter("2")
        Key(Keys.F12)
        Assert.Equal("1行目のタグ番号の入力がありません。 中止しますか？", Message())
        Answer(DialogResult.No)
        ' This polls the key panel message for up to 15 seconds, against the slip number read
        ' before saving.
        Assert.True(WaitFor(Function() mfrm.CntFP.mcntFPstrMsg = "伝票番号 :   " & strDenp & " を新規登録しました。"))
        Return strDenp
    End Function

    ''' <summary>Supplier 100, the slip number and Enter.</summary>
    Private Sub EnterSlip(strDenp As String)
        ' The supplier goes in before the slip number. The same order serves change and delete
        ' mode.
        Click(mfrm.txtSiire) : Type("100") : Key(Keys.Enter)
        Click(mfrm.txtDenp) : Type(strDenp) : Key(Keys.Enter)
    End Sub

    <Theory>
    <InlineData(Keys.F7)>
    <InlineData(Keys.F8)>
    Public Sub SlipNumberEnter_LoadsTheSlipInChangeAndDeleteMode(k As Keys)
        mfrm = Open()
        Dim strDenp = RegisterSlip()
        Key(k)
        EnterSlip(strDenp)
        ' One saved line gives a row count of 2 in the grid.
        Assert.Equal(2, Run(Function() mfrm.mrsMeisai.RowCount))
        Assert.Equal(4901234567894L, CLng(Value(mfrm, 0, "JAN")))
        Assert.Equal(2D, CDec(Value(mfrm, 0, "KOSU")))
        ' The total quantity label shows the single line's quantity of 2.
        Assert.Equal("2", Run(Function() mfrm.lblTkosu.Text))
        Assert.False(Run(Function() mfrm.txtSiire.Enabled OrElse mfrm.txtSDate.Enabled))
        ' F12 is enabled in both modes, so the loaded slip can be saved or deleted.
        Assert.True(Run(Function() mfrm.CntFP.mcntFPintF_FUNC(12)))
        ' Delete mode locks the slip number box and shows the F12 prompt, while change mode sends
        ' focus into the lines.
        If k = Keys.F8 Then
            Assert.Equal(" F12実行で、この伝票を削除します。", Run(Function() mfrm.CntFP.mcntFPstrMsg))
            Assert.False(Run(Function() mfrm.txtDenp.Enabled))
        Else
            Assert.True(Run(Function() mfrm.mrsMeisai.ContainsFocus))
        End If
    End Sub

    <Fact>
    Public Sub SlipNumberEnter_ReportsASlipThatDoesNotExist()
        mfrm = Open()
        Key(Keys.F7)
        ' Each test opens the screen afresh and only registers slips itself, so slip 999 is not
        ' there.
        EnterSlip("999")
        Assert.Equal("この仕入伝票はありません。" & vbCrLf & "     処理を中止します", Message())
        Answer(DialogResult.OK)
        ' After OK the grid stays empty.
        Assert.Equal(0, Run(Function() mfrm.mrsMeisai.RowCount))
    End Sub

    <Fact>
    Public Sub OrderSlipNumber_LoadsTheQuantitiesStillToReceive()
        mfrm = Open()
        Click(mfrm.txtH_Denp) : Type("5001") : Key(Keys.Enter)
        Assert.Equal({10D, 3D, 0D}, Enumerable.Range(0, 3).Select(Function(i) CDec(Value(mfrm, i, "KOSU"))))
        Assert.Equal({0, 0, 1}, Enumerable.Range(0, 3).Select(Function(i) CInt(Value(mfrm, i, "chkDelete"))))
        Assert.Equal("13", Run(Function() mfrm.lblTkosu.Text))
        Assert.Equal("100", Run(Function() mfrm.txtSiire.Text))
        Assert.False(Run(Function() mfrm.txtSiire.Enabled OrElse mfrm.txtH_Denp.Enabled))
        ' Loading an order locks the supplier and the order box and moves focus to the date box.
        Assert.Same(Run(Function() mfrm.txtSDate), Focused())
        Click(mfrm.txtDenp) : Key(Keys.Enter)
        Assert.Same(Run(Function() mfrm.mrsMeisai), Run(Function() mfrm.ActiveControl))
        Assert.Equal(10D, CDec(Value(mfrm, 0, "KOSU")))
    End Sub

    <Fact>
    Public Sub OrderSlipNumber_WithNoStoreGiven_TakesTheRebateOfTheOrdersStore()
        ' The SQL handed to Open gives store 1's row of this product BUDUMI_P 10. The store box is
        ' emptied next, so only the order's store can lead to that row.
        mfrm = Open("UPDATE SYOHN SET BUDUMI_P = 10 WHERE TENPO = 1 AND CD = 4901234567894")
        Run(Sub() mfrm.txtTenpo.Text = "")
        Click(mfrm.txtH_Denp) : Type("5001") : Key(Keys.Enter)
        ' gudtMeisai(1).decDKIN is read from the program's module state.
        Assert.Equal(1100D, Run(Function() gudtMeisai(1).decDKIN))
    End Sub

    ''' <summary>New mode lists order slips (order 5001: 10 left on line 1), change mode purchase slips.</summary>
    <Theory>
    <InlineData(False, 10)>
    <InlineData(True, 2)>
    Public Sub F11_LoadsTheChosenOrderOrPurchaseSlip(blnChange As Boolean, intKosu As Integer)
        mfrm = Open()
        ' In change mode a purchase slip is registered first and F7 pressed, so the F11 list has a
        ' purchase slip to offer. In new mode it lists order 5001.
        If blnChange Then
            RegisterSlip()
            Key(Keys.F7)
        End If
        Key(Keys.F11)
        Dim dlg = Dialog(Of frmSK_DENP_GET.mFrmSK_DENP_GET)()
        ' Controls.Find with True searches nested containers, so the grid is found by name
        ' wherever it sits in the dialog.
        Dim dgv = DirectCast(Run(Function() dlg.Controls.Find("dgvList", True)(0)), DataGridView)
        Assert.Equal(1, Run(Function() dgv.RowCount))
        ' Choosing the row and clicking OK happen in one queued action, so the selection is in
        ' place when the click is handled.
        Post(Sub()
                 dgv.CurrentCell = dgv.Rows(0).Cells(0)
                 DirectCast(dlg.Controls.Find("btnOK", True)(0), Button).PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() Not dlg.Visible))
        Assert.Equal(4901234567894L, CLng(Value(mfrm, 0, "JAN")))
        ' The expected quantity is 10 still to receive on the order, or 2 from the registered
        ' slip.
        Assert.Equal(CDec(intKosu), CDec(Value(mfrm, 0, "KOSU")))
        Assert.Equal("100", Run(Function() mfrm.txtSiire.Text))
        Assert.False(Run(Function() mfrm.txtSiire.Enabled))
    End Sub

    <Fact>
    Public Sub F11_OnAReturnScreen_ListsNoOrderSlipOfDivision1()
        mfrm = Open()
        ' Item 1 of the division list is the choice that turns the box red and locks the order
        ' slip box in StartTests.
        Pick(mfrm.cboKUBUN, 1)
        Key(Keys.F11)
        Dim dlg = Dialog(Of frmSK_DENP_GET.mFrmSK_DENP_GET)()
        Assert.Equal(0, Run(Function() DirectCast(dlg.Controls.Find("dgvList", True)(0), DataGridView).RowCount))
    End Sub

    ''' <summary>Order lines look up their tag under their order line number.</summary>
    <Fact>
    Public Sub OrderSlip_ShowsTheTagOfEachOrderLine()
        ' The tag row for order 5001 carries GYO 2, label 7 and quantity 4, so it belongs to the
        ' order's second line.
        mfrm = Open("INSERT INTO TAGTR (KAISYA, S_DATE, TENPO, DENPNO, KUBN, SIIRE, DENP, SEQ, GYO, MGYO, LABELNO, KOSU)" &
                    " VALUES (1, 20240401, 1, 33, 1, 100, 5001, 5001, 2, 0, 7, 4)")
        Click(mfrm.txtH_Denp) : Type("5001") : Key(Keys.Enter)
        Assert.Equal(7, CInt(Value(mfrm, 1, "TAG")))
        Assert.Equal(4D, CDec(Value(mfrm, 1, "MAISU")))
        Assert.Equal(0, CInt(Value(mfrm, 0, "TAG")))
    End Sub
End Class
