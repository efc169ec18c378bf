Imports System.IO
Imports H0322MH

''' <summary>Start, exit, clear, modes and the header fields.</summary>
<Collection("UI")>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' This field is set by each test through Open, and Dispose closes it.
    ''' </summary>
    Private mfrm As frmH0322MH

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    <Fact>
    Public Sub Start_ShowsHeaderWithStaffAndIdleKeys()
        mfrm = Open()
        ' mcntHP_NAME(0) holds the screen title and mcntHP_NAME(9) the staff name.
        Assert.Equal("仕入入力", Run(Function() mfrm.CntHP.mcntHP_NAME(0)))
        Assert.Equal("山田 太郎", Run(Function() mfrm.CntHP.mcntHP_NAME(9)))
        Assert.Equal("[ 新規処理 ]", Run(Function() mfrm.lbl処理区分.Text))
        ' F6 is on and F12 off on a fresh screen.
        Assert.True(Run(Function() mfrm.CntFP.mcntFPintF_FUNC(6) AndAlso Not mfrm.CntFP.mcntFPintF_FUNC(12)))
        Assert.Same(Run(Function() mfrm.cboKUBUN), Focused())
    End Sub

    <Fact>
    Public Sub F1_ClosesAndWritesStaffLevelBack()
        ' The string handed to Open starts the screen with Xml担当Level=0. After F1, the file at
        ' gstrIni must hold 9.
        mfrm = Open("Xml担当Level=0")
        Key(Keys.F1)
        ' F1 closes the form, so the test waits for disposal rather than for a message.
        Assert.True(WaitFor(Function() mfrm.IsDisposed))
        Assert.Contains("<Xml担当Level>9</Xml担当Level>", File.ReadAllText(gstrIni))
    End Sub

    <Fact>
    Public Sub F3_ClearsTheHeader()
        mfrm = Open()
        Click(mfrm.txtBiko)
        Type("メモ")
        Click(mfrm.txtSiire)
        Type("100")
        ' Enter on the supplier code fills its name label, so F3 has a name to clear as well.
        Key(Keys.Enter)
        Key(Keys.F3)
        Assert.Equal("", Run(Function() mfrm.txtBiko.Text))
        Assert.Equal("", Run(Function() mfrm.txtSiire.Text))
        Assert.Equal("", Run(Function() mfrm.lblSiireNM.Text))
    End Sub

    <Fact>
    Public Sub F6F7F8_SwitchModes()
        mfrm = Open()
        Key(Keys.F7)
        Assert.Equal("[ 変更処理 ]", Run(Function() mfrm.lbl処理区分.Text))
        Key(Keys.F8)
        Assert.Equal("[ 削除処理 ]", Run(Function() mfrm.lbl処理区分.Text))
        ' Delete mode makes the line grid read-only.
        Assert.True(Run(Function() mfrm.mrsMeisai.ReadOnly))
        Key(Keys.F6)
        Assert.Equal("[ 新規処理 ]", Run(Function() mfrm.lbl処理区分.Text))
    End Sub

    <Theory>
    <InlineData(Keys.F7, "Xml伝票変更Pass=1", "[ 変更処理 ]")>
    <InlineData(Keys.F8, "Xml伝票削除Pass=1", "[ 削除処理 ]")>
    Public Sub F7F8_AskThePasswordFirst(k As Keys, strSetting As String, strMode As String)
        mfrm = Open(strSetting)
        Key(k)
        Assert.NotNull(Dialog(Of FrmPassWard.frmPassW)())
        ' Password 999 is refused and the mode stays new. Password 1234 is accepted and switches
        ' the mode.
        Type("999")
        Key(Keys.Enter)
        Assert.Equal("[ 新規処理 ]", Run(Function() mfrm.lbl処理区分.Text))
        Key(k)
        Assert.NotNull(Dialog(Of FrmPassWard.frmPassW)())
        Type("1234")
        Key(Keys.Enter)
        Assert.Equal(strMode, Run(Function() mfrm.lbl処理区分.Text))
    End Sub

    <Fact>
    Public Sub HeaderCodes_ShowTheirNamesOr未登録()
        mfrm = Open()
        Click(mfrm.txtTenpo)
        Type("2")
        Key(Keys.Enter)
        Assert.Equal("駅前店", Run(Function() mfrm.lblTenpoNM.Text))
        Click(mfrm.txtTenpo)
        ' Store 99 has no name to show, so the label reads 未登録.
        Type("99")
        Key(Keys.Enter)
        Assert.Equal("未登録", Run(Function() mfrm.lblTenpoNM.Text))
        Click(mfrm.txtSiire)
        Type("200")
        Key(Keys.Enter)
        ' Supplier 200 shows 内税 in lblSOUGAKU.
        Assert.Equal("内税", Run(Function() mfrm.lblSOUGAKU.Text))
        Click(mfrm.txtSiire)
        Type("999")
        Key(Keys.Enter)
        Assert.Equal("未登録", Run(Function() mfrm.lblSiireNM.Text))
        Click(mfrm.txtTanto)
        Type("2")
        Key(Keys.Enter)
        Assert.Equal("佐藤 花子", Run(Function() mfrm.lblTantoNM.Text))
    End Sub

    <Fact>
    Public Sub NarrowCombo_PicksTheSupplier()
        mfrm = Open()
        ' Pick raises SelectionChangeCommitted itself, the event a mouse pick fires. Item 1 fills
        ' in supplier 200.
        Pick(mfrm.cboSiire, 1)
        Assert.Equal("200", Run(Function() mfrm.txtSiire.Text))
        Assert.Equal("内税", Run(Function() mfrm.lblSOUGAKU.Text))
    End Sub

    <Fact>
    Public Sub Division_ReturnsTurnRedAndLockTheOrderSlip()
        mfrm = Open()
        ' Setting SelectedIndex directly, without the commit event, is enough to recolor the box
        ' and lock the order slip.
        Run(Sub() mfrm.cboKUBUN.SelectedIndex = 1)
        Assert.Equal(Color.Red, Run(Function() mfrm.cboKUBUN.BackColor))
        Assert.False(Run(Function() mfrm.txtH_Denp.Enabled))
        Run(Sub() mfrm.cboKUBUN.SelectedIndex = 0)
        Assert.True(Run(Function() mfrm.txtH_Denp.Enabled))
    End Sub

    <Fact>
    Public Sub LockedDate_IsRefusedWithTheProgramsMessage()
        mfrm = Open()
        Click(mfrm.txtSDate)
        ' This is the first day of the current month less 3 days, a day in the previous month. On
        ' 15 June it gives 29 May.
        Type(Format(Today.AddDays(1 - Today.Day).AddDays(-3), "yyyy/MM/dd"))
        Key(Keys.Enter)
        Assert.Matches("^仕入ロック日 .* ～ .*以外は入力出来ません", Message())
        ' Every message box is answered while another appears within a second. Focus must then be
        ' back in the date box.
        Do
            Answer(DialogResult.OK)
        Loop While Message(1) IsNot Nothing
        Assert.Same(Run(Function() mfrm.txtSDate), Focused())
    End Sub

    <Fact>
    Public Sub FixedProcessingStore_StaysInTheLockedStoreBox()
        ' With Xml処理店舗=2 the store box is filled with 2 and disabled, and F3 leaves it as it was.
        mfrm = Open("Xml処理店舗=2")
        Assert.Equal("2 駅前店", Run(Function() mfrm.txtTenpo.Text & " " & mfrm.lblTenpoNM.Text))
        Assert.False(Run(Function() mfrm.txtTenpo.Enabled))
        Key(Keys.F3)
        Assert.Equal("2 駅前店", Run(Function() mfrm.txtTenpo.Text & " " & mfrm.lblTenpoNM.Text))
    End Sub

    ''' <summary>Without its screen settings file the program waits on its own message to end, and does not crash.</summary>
    <Fact>
    Public Sub MissingScreenSettings_WaitsOnTheProgramsMessage()
        mfrm = Open()
        ' The form under test is closed first, and the program is then run again as its own
        ' process without its settings file.
        Program.Close(mfrm)
        File.Delete(Path.Combine(gstrBin, "INI", "H0322MH_仕入入力.xml"))
        ' timeout exits with 124 when it had to stop a command still running after 20 seconds. The
        ' expected 124 means the program was still waiting rather than having exited or crashed.
        Assert.Equal("124", Shell("cd '" & gstrBin & "' && MONO_IOMAP=all timeout 20 mono H0322MH.exe >/dev/null 2>&1; echo $?"))
    End Sub
End Class
