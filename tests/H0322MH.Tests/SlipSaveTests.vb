Imports H0322MH

''' <summary>F12 registers a new slip (with new products, set components, tags, order links and product dates), a change and a delete.</summary>
<Collection("UI")>
Public Class SlipSaveTests
    Implements IDisposable

    ''' <summary>
    ''' This field is set by each test through Open, and Dispose closes it.
    ''' </summary>
    Private mfrm As frmH0322MH

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    ''' <summary>Presses F12 and returns the result text in the key panel.</summary>
    Private Function Save() As String
        ' Clearing the message first keeps the wait below from being met by the text of an earlier
        ' save. The wait gives up after 15 seconds, and whatever text is there is returned for the
        ' caller to check.
        Run(Sub() mfrm.CntFP.mcntFPstrMsg = "")
        Key(Keys.F12)
        WaitFor(Function() mfrm.CntFP.mcntFPstrMsg.EndsWith("しました。"))
        Return Run(Function() mfrm.CntFP.mcntFPstrMsg)
    End Function

    ''' <summary>Registers slip 1 with line 1 = JAN 4901234567894 qty 2, tag label 2.</summary>
    Private Sub NewSlip()
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("2")
        ' GoCell moves to the tag column of row 0 before the label number is typed.
        GoCell(mfrm, 0, "TAG") : Enter("2")
        ' In these tests the first slip registered gets number 1.
        Assert.Equal("伝票番号 :   1 を新規登録しました。", Save())
    End Sub

    ''' <summary>Registers a new slip with one line typed by hand (maker 10, department 5, qty 1, cost 500), tag label 2.</summary>
    Private Sub HandSlip()
        StartSlip(mfrm)
        HandLine(mfrm, 0, "5", "1", "500")
        GoCell(mfrm, 0, "TAG") : Enter("2")
        Assert.EndsWith("を新規登録しました。", Save())
    End Sub

    ''' <summary>Change or delete mode (F7/F8), slip 1 of supplier 100 loaded.</summary>
    Private Sub LoadSlip(k As Keys)
        Key(k)
        Click(mfrm.txtSiire) : Type("100") : Key(Keys.Enter)
        Click(mfrm.txtDenp) : Type("1") : Key(Keys.Enter)
    End Sub

    <Fact>
    Public Sub F12New_WritesSlipLinesNewProductTagsAndDates()
        mfrm = Open("UPDATE SYOHN SET HINKUBN2 = 7, KIKAKCD2 = 3 WHERE CD = 4901234567894")
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("2")
        GoCell(mfrm, 0, "TAG") : Enter("2")
        ' Row 1 is typed by hand with no JAN, so saving must create a new product from maker, part
        ' number, department, name, quantity and cost.
        GoCell(mfrm, 1, "MAKER") : Enter("10")
        GoCell(mfrm, 1, "HINBAN") : Enter("ZZ-9")
        GoCell(mfrm, 1, "BUMON") : Enter("5")
        GoCell(mfrm, 1, "JAN_NM") : Enter("TEST")
        GoCell(mfrm, 1, "KOSU") : Enter("1")
        GoCell(mfrm, 1, "DKIN") : Enter("500")
        GoCell(mfrm, 1, "TAG") : Enter("2")
        Assert.Equal("伝票番号 :   1 を新規登録しました。", Save())
        Dim strToday = Format(Today, "yyyyMMdd")
        Assert.Equal("1" & vbTab & "1" & vbTab & "100" & vbTab & "1" & vbTab & "3.00", Sql("SELECT TENPO, KUBN, SIIRE, DENP, TKOSU FROM SITZT WHERE DELDATE = 0"))
        ' Sql returns rows separated by line feeds and columns separated by tabs.
        Dim strLines = Sql("SELECT GYO, JAN, KOSU FROM SITZM ORDER BY GYO").Split(CChar(vbLf))
        Assert.Equal("1" & vbTab & "4901234567894" & vbTab & "2.00", strLines(0))
        Assert.Equal("7", Sql("SELECT HINKUBN2 FROM SITZM WHERE GYO = 1"))
        ' The hand-typed line gets a generated 13-digit code beginning with 20.
        Assert.Matches("^2\t20\d{11}\t1\.00$", strLines(1))
        ' The generated code is taken from the output to look up the product row it created.
        Dim strJan = strLines(1).Split(CChar(vbTab))(1)
        Assert.Equal("TEST" & vbTab & "ZZ-9" & vbTab & "5" & vbTab & strToday & vbTab & strToday, Sql("SELECT NM, HINBAN, BUMON, SSDATE, ESDATE FROM SYOHN WHERE CD = " & strJan))
        ' The existing product gets today's dates as well as the new one.
        Assert.Equal(strToday & vbTab & strToday, Sql("SELECT SSDATE, ESDATE FROM SYOHN WHERE CD = 4901234567894"))
        ' There is one TAGTR row per line, each with label 2 and that line's quantity.
        Assert.Equal("1" & vbTab & "2" & vbTab & "2.00" & vbLf & "2" & vbTab & "2" & vbTab & "1.00", Sql("SELECT GYO, LABELNO, KOSU FROM TAGTR ORDER BY GYO"))
        ' The maker and part number pair is also written to HINBAN once.
        Assert.Equal("1", Sql("SELECT COUNT(*) FROM HINBAN WHERE MAKER = 10 AND HINBAN = 'ZZ-9'"))
    End Sub

    <Fact>
    Public Sub F12Change_RewritesTheLoadedSlip()
        mfrm = Open()
        NewSlip()
        LoadSlip(Keys.F7)
        GoCell(mfrm, 0, "KOSU") : Enter("5")
        Assert.Equal("伝票番号 :   1 を変更登録しました。", Save())
        ' Joining header and line on DENP and SEQ checks that both the line quantity and the
        ' header total became 5.
        Assert.Equal("5.00" & vbTab & "5.00", Sql("SELECT M.KOSU, T.TKOSU FROM SITZM M JOIN SITZT T ON T.DENP = M.DENP AND T.SEQ = M.SEQ"))
    End Sub

    <Fact>
    Public Sub F12Delete_RemovesTheSlip()
        mfrm = Open()
        NewSlip()
        LoadSlip(Keys.F8)
        Assert.Equal("伝票番号 :   1 を削除しました。", Save())
        ' Loading the deleted slip again must report it as missing.
        LoadSlip(Keys.F8)
        Assert.StartsWith("この仕入伝票はありません。", Message())
        Answer(DialogResult.OK)
    End Sub

    <Theory>
    <InlineData(0, "200000000001")>
    <InlineData(1, "20100{0}00001")>
    <InlineData(2, "200000011005")>
    <InlineData(3, "200100000001")>
    Public Sub NewProductCode_FollowsTheTypeOfSname171(intType As Integer, strCode As String)
        ' SNAME main 999, sub 171 VALUE1 selects how the new product code is built, here types 0
        ' to 3.
        mfrm = Open("UPDATE SNAME SET VALUE1 = " & intType & " WHERE MAIN = 999 AND SUB = 171")
        HandSlip()
        ' {0} is filled with the month plus 40, which always gives two digits from 41 to 52. In
        ' April the type 1 pattern becomes 201004400001.
        strCode = String.Format(strCode, Today.Month + 40)
        ' Asc minus 48 turns each digit character into its value, weighted 1 at even and 3 at odd
        ' positions, as for an EAN-13 check digit. For 200000000001 the sum is 2 + 1 × 3 = 5, so
        ' the check digit is (10 − 5) mod 10 = 5.
        Dim intSum = Enumerable.Range(0, 12).Sum(Function(i) (Asc(strCode(i)) - 48) * If(i Mod 2 = 0, 1, 3))
        Assert.Equal(strCode & ((10 - intSum Mod 10) Mod 10).ToString, Sql("SELECT JAN FROM SITZM"))
        ' The generated code must also exist as exactly one product row.
        Assert.Equal("1", Sql("SELECT COUNT(*) FROM SYOHN WHERE CD = " & Sql("SELECT JAN FROM SITZM")))
    End Sub

    <Fact>
    Public Sub NewProductCode_Type1_StartsTheLabelSequenceAgainPastItsLimit()
        ' With the label sequence capped at 9999999 and restarted at 100000, the code must still
        ' carry 00001 after the month digits, the same as in the type 1 case of the theory.
        mfrm = Open("UPDATE SNAME SET VALUE1 = 1 WHERE MAIN = 999 AND SUB = 171", "ALTER SEQUENCE LABELSEQ_999 MAXVALUE 9999999 RESTART 100000")
        HandSlip()
        Assert.StartsWith(String.Format("20100{0}00001", Today.Month + 40), Sql("SELECT JAN FROM SITZM"))
    End Sub

    ''' <summary>Type 2 codes carry the line number: a line added to a slip whose line 1 is gone takes line 3.</summary>
    <Fact>
    Public Sub NewProductCode_Type2_NumbersAnAddedLineAfterTheHighestLine()
        mfrm = Open("UPDATE SNAME SET VALUE1 = 2 WHERE MAIN = 999 AND SUB = 171")
        HandSlip()
        Sql("UPDATE SITZM SET GYO = 2; UPDATE TAGTR SET GYO = 2")
        LoadSlip(Keys.F7)
        ' The added hand line goes into grid row 1.
        HandLine(mfrm, 1, "5", "1", "600")
        GoCell(mfrm, 1, "TAG") : Enter("2")
        Assert.EndsWith("を変更登録しました。", Save())
        Assert.StartsWith("200000013005", Sql("SELECT JAN FROM SITZM WHERE GYO = 3"))
    End Sub

    <Fact>
    Public Sub NewProductCode_IsTakenAgainForALineWithTheSameDataAndNoArticle()
        ' Here only VALUE2 is set to 1 on the same SNAME row.
        mfrm = Open("UPDATE SNAME SET VALUE2 = 1 WHERE MAIN = 999 AND SUB = 171")
        ' The same hand line is registered twice, in two separate slips.
        For i As Integer = 1 To 2
            HandSlip()
        Next
        ' The two lines share one JAN, so the second slip reused the product code made by the
        ' first.
        Assert.Equal("2" & vbTab & "1", Sql("SELECT COUNT(*), COUNT(DISTINCT JAN) FROM SITZM"))
    End Sub

    <Fact>
    Public Sub SetProduct_WritesItsComponentsOrRefusesAMissingOne()
        mfrm = Open()
        StartSlip(mfrm)
        Enter("4901234567931") : Enter("2")
        GoCell(mfrm, 0, "TAG") : Enter("2")
        ' Moving one component to store 2 behind the screen makes the save-time check fail.
        ' Nothing is written, as the zero header count shows.
        Sql("UPDATE SYOHN SET TENPO = 2 WHERE CD = 4901234567924")
        Key(Keys.F12)
        Assert.Equal("実行時のデータチェックで失敗しました。 処理を中止します。", Message())
        Answer(DialogResult.OK)
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM SITZT"))
        ' With the component back in store 1 the same save succeeds.
        Sql("UPDATE SYOHN SET TENPO = 1 WHERE CD = 4901234567924")
        Assert.EndsWith("を新規登録しました。", Save())
        ' The set line has BGYO 0 and its components BGYO 1 and 2. For a set quantity of 2 they
        ' get 4.00 and 2.00.
        Assert.Equal("1" & vbTab & "0" & vbTab & "4901234567931" & vbTab & "2.00" & vbLf &
                     "1" & vbTab & "1" & vbTab & "4901234567894" & vbTab & "4.00" & vbLf &
                     "1" & vbTab & "2" & vbTab & "4901234567924" & vbTab & "2.00",
                     Sql("SELECT GYO, BGYO, JAN, KOSU FROM SITZM ORDER BY GYO, BGYO"))
    End Sub

    <Fact>
    Public Sub F12New_RefusesASlipNumberTakenMeanwhile()
        mfrm = Open()
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("2")
        GoCell(mfrm, 0, "TAG") : Enter("2")
        ' A header with slip number 1 is inserted behind the screen after the slip was started, so
        ' F12 must refuse it and write no lines.
        Sql("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ) VALUES (1, " & Format(Today, "yyyyMMdd") & ", 1, 1, 100, " & Format(Today, "yyyyMMdd") & ", 1, 1)")
        Key(Keys.F12)
        Assert.Equal("既にこの伝票はあります。 処理を中止します。", Message())
        Answer(DialogResult.OK)
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM SITZM"))
    End Sub

    <Fact>
    Public Sub F12New_TakesAnEmptyFreightBoxAsNoFreight()
        mfrm = Open()
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("2")
        GoCell(mfrm, 0, "TAG") : Enter("2")
        ' Type with an empty string clears the freight box.
        Click(mfrm.txtUnsou) : Type("")
        Assert.EndsWith("を新規登録しました。", Save())
        ' The empty freight box is stored as a SORYO of 0.
        Assert.Equal("0.00", Sql("SELECT SORYO FROM SITZT"))
    End Sub

    <Fact>
    Public Sub OrderLines_RaiseAndAdjustTheReceivedQuantity()
        mfrm = Open()
        Click(mfrm.txtH_Denp) : Type("5001") : Key(Keys.Enter)
        ' Enter on the empty slip number moves into the grid, as in the load tests.
        Click(mfrm.txtDenp) : Key(Keys.Enter)
        Assert.EndsWith("を新規登録しました。", Save())
        Dim strToday = Format(Today, "yyyyMMdd")
        Assert.Equal("10.00" & vbTab & strToday & vbTab & "1" & vbLf & "5.00" & vbTab & strToday & vbTab & "1",
                     Sql("SELECT SIKOSU, SIENDDATE, SIDENP FROM HACYM WHERE GYO < 3 ORDER BY GYO"))
        LoadSlip(Keys.F7)
        GoCell(mfrm, 0, "KOSU") : Enter("4")
        Assert.EndsWith("を変更登録しました。", Save())
        Assert.Equal("4.00" & vbTab & "0", Sql("SELECT SIKOSU, SIENDDATE FROM HACYM WHERE GYO = 1"))
    End Sub

    ''' <summary>Deleting the slip hands on the order's received count less this slip's 10 (another slip took 3).</summary>
    <Fact>
    Public Sub F12Delete_OfAnOrderSlip_LeavesTheOtherSlipsReceivedCount()
        mfrm = Open()
        Click(mfrm.txtH_Denp) : Type("5001") : Key(Keys.Enter)
        Click(mfrm.txtDenp) : Key(Keys.Enter)
        Assert.EndsWith("を新規登録しました。", Save())
        Sql("UPDATE HACYM SET SIKOSU = 13 WHERE GYO = 1")
        LoadSlip(Keys.F8)
        Assert.EndsWith("を削除しました。", Save())
        ' 13 less this slip's 10 leaves 3, both in gobjSITZ.mudtM(1).intHSIKosu and in the table.
        Assert.Equal(3, Run(Function() gobjSITZ.mudtM(1).intHSIKosu))
        Assert.Equal("3.00", Sql("SELECT SIKOSU FROM HACYM WHERE GYO = 1"))
    End Sub
End Class
