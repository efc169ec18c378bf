Imports H0322MH

''' <summary>New mode: starting a slip, line entry, cancel ticks and totals.</summary>
<Collection("UI")>
Public Class GridTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own window on a freshly
    ''' reset database; the UI collection keeps these classes from running in parallel.
    ''' </summary>
    Private ReadOnly mfrm As frmH0322MH = Open()

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    <Fact>
    Public Sub SlipNumberEnter_TakesTheNextNumberAndGoesToTheGrid()
        StartSlip(mfrm)
        ' The database is fresh, so the next slip number is 1; the supplier box locks once the
        ' slip starts, the caret is in the JAN cell and F12 (register) is on.
        Assert.Equal("1", Run(Function() mfrm.txtDenp.Text))
        Assert.False(Run(Function() mfrm.txtSiire.Enabled))
        Assert.Equal("JAN", CurrentCell(mfrm))
        Assert.True(Run(Function() mfrm.CntFP.mcntFPintF_FUNC(12)))
    End Sub

    <Fact>
    Public Sub SlipNumberEnter_RefusesASlipThatExists()
        ' Slip 555 of supplier 100, dated today in store 1 and division 1, is put in first, so
        ' typing 555 hits an existing slip.
        Sql("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ) VALUES (1, " & Format(Today, "yyyyMMdd") & ", 1, 1, 100, " & Format(Today, "yyyyMMdd") & ", 555, 1)")
        Click(mfrm.txtSiire) : Type("100") : Key(Keys.Enter)
        Click(mfrm.txtDenp) : Type("555") : Key(Keys.Enter)
        Assert.Equal("既にこの伝票はあります。 処理を中止します。", Message())
    End Sub

    <Fact>
    Public Sub F3_FromAGridCell_ClearsTheGridAndTheFormStays()
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("2")
        Key(Keys.F3)
        Assert.Equal(0, Run(Function() mfrm.mrsMeisai.RowCount))
        Assert.Equal("0", Run(Function() mfrm.lblTkosu.Text))
        ' Idle lets anything F3 queued run before checking that only the grid was cleared and the
        ' window did not close.
        Idle()
        Assert.True(Run(Function() mfrm.Visible AndAlso Not mfrm.IsDisposed))
    End Sub

    <Fact>
    Public Sub KnownJan_FillsItsLineAndAQuantityAddsARow()
        StartSlip(mfrm)
        Enter("4901234567894")
        ' A known JAN fills the product name and moves the caret to the quantity; the Enter on the
        ' quantity adds a second, empty row.
        Assert.Equal("Ｔシャツ 白 Ｍ", Value(mfrm, 0, "JAN_NM"))
        Assert.Equal("KOSU", CurrentCell(mfrm))
        Enter("2")
        Assert.Equal(2, Run(Function() mfrm.mrsMeisai.RowCount))
        Assert.Equal("2", Run(Function() mfrm.lblTkosu.Text))
    End Sub

    <Fact>
    Public Sub UnknownJan_IsRefusedAndKeepsTheCaret()
        StartSlip(mfrm)
        Enter("4901234567986")
        Assert.Equal(cls共通処理.gstrMsg商品未登録, Message())
        Answer(DialogResult.OK)
        ' After the unknown-JAN message is answered, the caret stays in the JAN cell so the code
        ' can be typed again.
        Assert.Equal("JAN", CurrentCell(mfrm))
    End Sub

    <Fact>
    Public Sub CancelTickAndAllCancel_TakeLinesOutOfTheTotals()
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("2")
        GoCell(mfrm, 1, "JAN") : Enter("4901234567917") : Enter("3")
        ' The quantities are 2 + 3 = 5; ticking row 0's cancel box leaves only the 3.
        Assert.Equal("5", Run(Function() mfrm.lblTkosu.Text))
        GoCell(mfrm, 0, "chkDelete") : Key(Keys.Space)
        Assert.Equal("3", Run(Function() mfrm.lblTkosu.Text))
        Run(Sub() mfrm.btn全取消.PerformClick()) : Idle()
        Assert.Equal("0", Run(Function() mfrm.lblTkosu.Text))
        Assert.Equal("0", Run(Function() mfrm.lblTDkei.Text))
        Run(Sub() mfrm.btn全解除.PerformClick()) : Idle()
        Assert.Equal("5", Run(Function() mfrm.lblTkosu.Text))
        ' Releasing every tick brings back both lines: 5 pieces and a base total of 4,700.
        Assert.Equal("4,700", Run(Function() mfrm.lblTDkei.Text))
    End Sub

    <Fact>
    Public Sub CmButton_KeepsTheCommentCodesChosenInItsDialog()
        StartSlip(mfrm)
        Enter("4901234567894")
        ' Space on the CM cell opens frmCM; its first code is kept on the line and shown in the
        ' cell's tool tip with its name.
        GoCell(mfrm, 0, "CM") : Key(Keys.Space)
        Dim dlg = Dialog(Of frmCM)()
        Click(dlg.txtCM1) : Type("1")
        Post(Sub() dlg.btnOK.PerformClick())
        Assert.True(WaitFor(Function() Not dlg.Visible))
        Assert.Equal(1, Run(Function() gudtMeisai(1).intCM1))
        Assert.Equal("CM1:セール", Run(Function() mfrm.mrsMeisai(0, "CM").ToolTipText))
    End Sub

    <Fact>
    Public Sub TaxAndSlipTotal_FollowATaxKubn1SupplierAndFreight()
        StartSlip(mfrm, "300")
        HandLine(mfrm, 0, "5", "3", "1000")
        Assert.Equal("3,000", Run(Function() mfrm.lblTDkei.Text))
        ' With supplier 300, three pieces at 1000 give 3,000 and 300 of tax.
        Assert.Equal("300", Run(Function() mfrm.txtTAX.Text))
        Click(mfrm.txtUnsou) : Type("500") : Key(Keys.Enter)
        ' The slip total adds the freight: 3,000 + 300 + 500 = 3,800.
        Assert.Equal("3,800", Run(Function() mfrm.txtGoukei.Text))
    End Sub
End Class
