Imports H0322MH

''' <summary>Printing the marked or the loaded slip (F9) and clearing the print marks (F15).</summary>
<Collection("UI")>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>
    ''' Not ReadOnly because one test closes this window and opens another on different settings.
    ''' </summary>
    Private mfrm As frmH0322MH = Open()

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    ''' <summary>Registers slip strDenp of supplier 100 in division intKubun with one line, 伝票印刷 ticked or not.</summary>
    Private Sub Register(intKubun As Integer, strDenp As String, blnPrint As Boolean, Optional strKosu As String = "2")
        Run(Sub()
                ' The division combo is 0-based, so division n is index n - 1; chkPrint sets the
                ' slip's print mark.
                mfrm.cboKUBUN.SelectedIndex = intKubun - 1
                mfrm.chkPrint.Checked = blnPrint
            End Sub)
        Click(mfrm.txtSiire) : Type("100") : Key(Keys.Enter)
        Click(mfrm.txtDenp) : Type(strDenp) : Key(Keys.Enter)
        Enter("4901234567894") : Enter(strKosu)
        Key(Keys.F12)
        Assert.Equal("1行目のタグ番号の入力がありません。 中止しますか？", Message())
        ' No answers the missing-tag question with "don't stop", so F12 goes on and registers the
        ' slip.
        Answer(DialogResult.No)
        ' The wait passes once the footer message names the slip as newly registered, and on
        ' failure the message is shown.
        Assert.True(WaitFor(Function() mfrm.CntFP.mcntFPstrMsg.Contains(strDenp & " を新規登録しました")), mfrm.CntFP.mcntFPstrMsg)
    End Sub

    ''' <summary>Presses F9 and returns the texts on each page of the viewer it opens.</summary>
    Private Function PrintView() As List(Of List(Of String))
        Key(Keys.F9)
        Dim frm = Dialog(Of frmView)()
        Assert.NotNull(frm)
        ' Each page becomes the list of its items' texts, in order, so Field can read the value
        ' after a caption.
        Return Run(Function() frm.Viewer1.Document.Pages.Select(Function(p) p.Items.Select(Function(i) i.Text).ToList()).ToList())
    End Function

    ''' <summary>The text printed after the caption on a page.</summary>
    Private Function Field(lstPage As List(Of String), strCaption As String) As String
        Return lstPage(lstPage.IndexOf(strCaption) + 1)
    End Function

    ''' <summary>Answers the viewer with 印刷 (Yes) or 閉じる (No).</summary>
    Private Sub Confirm(blnPrint As Boolean)
        Dim frm = Dialog(Of frmView)()
        Post(Sub() If blnPrint Then frm.btnPrint.PerformClick() Else frm.btnClose.PerformClick())
        Assert.True(WaitFor(Function() Not frm.Visible))
        Idle()
    End Sub

    <Fact>
    Public Sub F9New_ShowsEachMarkedSlipAndPrintClearsTheMarks()
        ' The same slip number 7 is used in division 1 and division 2, and both are marked for
        ' printing.
        Register(1, "7", True)
        Register(2, "7", True)
        Dim lstPages = PrintView()
        Assert.Equal(2, lstPages.Count)
        ' One page per slip though both are number 7; the return (division 02) prints negated.
        Assert.Equal({"2", "-2"}, lstPages.Select(Function(p) Field(p, "合計")))
        Assert.All(lstPages, Sub(p)
                                 Assert.Equal("7", Field(p, "伝票番号"))
                                 Assert.Equal("Ｔシャツ 白 Ｍ", p(p.IndexOf("4901234567894") + 1))
                             End Sub)
        Confirm(False)
        ' Closing the viewer without printing keeps both marks, so F9 shows the same two pages
        ' again.
        Assert.Equal("2", Sql("SELECT SUM(DENPR) FROM SITZT"))
        Assert.Equal(2, PrintView().Count)
        Confirm(True)
        ' Printing clears every mark, so a further F9 has nothing to print.
        Assert.Equal("0", Sql("SELECT SUM(DENPR) FROM SITZT"))
        Key(Keys.F9)
        Assert.Equal("印刷する伝票はありません。", Message())
    End Sub

    <Fact>
    Public Sub F9_PrintsAReturnsFractionalQuantity()
        Program.Close(mfrm)
        ' The window is reopened so that Open applies this SNAME change to a fresh database before
        ' a quantity of 1.5 is typed.
        mfrm = Open("UPDATE SNAME SET VALUE1 = 2 WHERE MAIN = 999 AND SUB = 34")
        Register(2, "7", True, "1.5")
        ' The return prints its fractional quantity negated as -1.5.
        Assert.Equal("-1.5", Field(PrintView()(0), "合計"))
        Confirm(False)
    End Sub

    <Fact>
    Public Sub F9Change_PrintsTheLoadedSlipOnlyAndKeepsTheMarks()
        Register(1, "7", True)
        Register(1, "8", False)
        ' After F7, F9 refuses to print until a slip has been searched for and shown.
        Key(Keys.F7)
        Key(Keys.F9)
        Assert.Equal("印刷する伝票データを検索、選択し、 表示してから行います。", Message())
        Answer(DialogResult.OK)
        Click(mfrm.txtSiire) : Type("100") : Key(Keys.Enter)
        Click(mfrm.txtDenp) : Type("8") : Key(Keys.Enter)
        Dim lstPages = PrintView()
        Assert.Equal(1, lstPages.Count)
        ' Only the loaded slip 8 is printed, even though it carries no mark and slip 7 does.
        Assert.Equal("8", Field(lstPages(0), "伝票番号"))
        Confirm(True)
        ' Printing the loaded slip leaves other slips' marks alone: slip 7 is still marked.
        Assert.Equal("1", Sql("SELECT DENPR FROM SITZT WHERE DENP = 7"))
    End Sub

    <Fact>
    Public Sub F15_AsksThenClearsThisTerminalsMarks()
        Register(1, "7", True)
        ' A second marked slip, terminal 2 and supplier 200, stands for another terminal's mark.
        Sql("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ, DENPR, TNMTNO) VALUES (1, 20240401, 1, 1, 200, 20240401, 9, 1, 1, 2)")
        Key(Keys.F3, True)
        Assert.Equal("伝票印刷対象となっているデータを" & vbCrLf & "　　印刷対象外に変更します。よろしいですか？", Message())
        Answer(DialogResult.No)
        ' Answering No changes nothing: slip 7 keeps its mark.
        Assert.Equal("1", Sql("SELECT DENPR FROM SITZT WHERE DENP = 7"))
        Key(Keys.F3, True)
        Assert.NotNull(Message())
        Answer(DialogResult.Yes)
        Assert.Equal(" 伝票印刷対象データを対象外に変更しました", Run(Function() mfrm.CntFP.mcntFPstrMsg))
        ' Only this terminal's mark is cleared: the row sorted first is slip 7, now 0, and
        ' terminal 2's slip stays 1.
        Assert.Equal("0" & vbLf & "1", Sql("SELECT DENPR FROM SITZT ORDER BY TNMTNO"))
    End Sub
End Class
