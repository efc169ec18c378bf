Imports H0322MH

''' <summary>Master lookups, the calendar and the staff change.</summary>
<Collection("UI")>
Public Class LookupTests
    Implements IDisposable

    Private ReadOnly mfrm As frmH0322MH = Open()

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    <Fact>
    Public Sub HeaderLookup_FillsCodeAndName()
        ' Home in a header box opens the master lookup; choosing code 2 writes both the code and
        ' the store name.
        Click(mfrm.txtTenpo) : Key(Keys.Home)
        Choose(Dialog(Of frmMASTER_GET.mfrmMASTER_GET)(), "2")
        Assert.Equal("2", Run(Function() mfrm.txtTenpo.Text))
        Assert.Equal("駅前店", Run(Function() mfrm.lblTenpoNM.Text))
    End Sub

    <Fact>
    Public Sub GridLookup_FillsTheCellAndMovesOn()
        StartSlip(mfrm)
        GoCell(mfrm, 0, "BUMON") : Key(Keys.Home)
        Choose(Dialog(Of frmMASTER_GET.mfrmMASTER_GET)(), "7")
        Assert.Equal("7", CStr(Value(mfrm, 0, "BUMON")))
        ' After a lookup in the grid, the caret moves on from the department cell.
        Assert.NotEqual("BUMON", CurrentCell(mfrm))
    End Sub

    <Fact>
    Public Sub ProductLookup_ListsOnSearchAndFillsTheLine()
        StartSlip(mfrm)
        Key(Keys.Home)
        Dim frm = Dialog(Of FrmMT2_SYOHN_GET.mFrmMT2_SYOHN_GET)()
        ' The product lookup's search box and button are reached by name through Controls.Find,
        ' and the search must run before the row can be chosen.
        Run(Sub()
                frm.Controls.Find("txtSearch", True)(0).Text = "PT-200"
                DirectCast(frm.Controls.Find("btnSearch", True)(0), Button).PerformClick()
            End Sub)
        Choose(frm, "4901234567924")
        Assert.Equal("パンツ 紺 Ｌ", Value(mfrm, 0, "JAN_NM"))
        Assert.Equal("KOSU", CurrentCell(mfrm))
    End Sub

    <Fact>
    Public Sub ArticleLookup_TakesASingleProductAtOnce()
        HinbanHome("PT-200")
        ' PT-200 has a single product, so no list dialog appears and its JAN and name go straight
        ' into the line.
        Assert.Null(Dialog(Of frmJanList)(1))
        Assert.Equal("4901234567924", CStr(Value(mfrm, 0, "JAN")))
        Assert.Equal("パンツ 紺 Ｌ", Value(mfrm, 0, "JAN_NM"))
    End Sub

    <Fact>
    Public Sub ArticleLookup_ListsSeveralAndTakesThePickedOne()
        HinbanHome("TS-100")
        Dim frm = Dialog(Of frmJanList)()
        ' TS-100 has three products, so the list shows three rows and the chosen one fills the
        ' line.
        Assert.Equal(3, Run(Function() frm.dgvJan.RowCount))
        Choose(frm, "4901234567900")
        Assert.Equal("4901234567900", CStr(Value(mfrm, 0, "JAN")))
        Assert.Equal("Ｔシャツ 白 Ｓ", Value(mfrm, 0, "JAN_NM"))
    End Sub

    ''' <summary>Maker 10 on line 1, then Home on the typed article number.</summary>
    Private Sub HinbanHome(strHinban As String)
        StartSlip(mfrm)
        GoCell(mfrm, 0, "MAKER") : Enter("10")
        ' Home is pressed while the article number is still being typed in the cell, before any
        ' Enter.
        GoCell(mfrm, 0, "HINBAN") : Type(strHinban) : Key(Keys.Home)
    End Sub

    <Fact>
    Public Sub Calendar_WritesThePickedDateInTheBox()
        ' Day 1 of this month is picked, or day 2 when today is the 1st, so the picked date is
        ' never today's.
        Dim dte As New Date(Today.Year, Today.Month, If(Today.Day = 1, 2, 1))
        Click(mfrm.txtDDate) : Key(Keys.Home)
        Assert.True(WaitFor(Function() Front().Text = "カレンダー"))
        Dim frm = Front()
        Run(Sub() DirectCast(frm.Controls.Find("mcalDate", True)(0), MonthCalendar).SetDate(dte))
        Post(Sub() DirectCast(frm.Controls.Find("btnOK", True)(0), Button).PerformClick())
        Assert.True(WaitFor(Function() frm.IsDisposed))
        ' The escaped slashes give literal "/" whatever the culture's date separator, matching the
        ' box's yyyy/MM/dd text; after the calendar closes, focus goes on to the slip number box.
        Assert.Equal(dte.ToString("yyyy\/MM\/dd"), Run(Function() mfrm.txtDDate.Text))
        Assert.Same(Run(Function() mfrm.txtDenp), Focused())
    End Sub

    <Fact>
    Public Sub F13_WrongPasswordListsAgainAndTheRightOneChangesTheStaff()
        ' F1 with the flag set is what the test name calls F13; it lists staff first, then asks
        ' for the chosen one's password.
        Key(Keys.F1, True)
        Choose(Dialog(Of frmMASTER_GET.mfrmMASTER_GET)(), "2")
        Dialog(Of cls共通.mFrmPassWord)() : Type("9999") : Key(Keys.Enter)
        ' A wrong password shows this message, and after OK the staff list opens again for another
        ' try.
        Assert.Equal("パスワードが違います。担当者入力できません", Message())
        Answer(DialogResult.OK)
        Choose(Dialog(Of frmMASTER_GET.mfrmMASTER_GET)(), "2")
        Dialog(Of cls共通.mFrmPassWord)() : Type("1234") : Key(Keys.Enter)
        Assert.True(WaitFor(Function() mfrm.CntHP.mcntHP_NAME(9) = "佐藤 花子"))
        ' The right password puts the staff name in header slot 9 and the five-digit code in slot
        ' 8.
        Assert.Equal("00002", Run(Function() mfrm.CntHP.mcntHP_NAME(8)))
    End Sub
End Class
