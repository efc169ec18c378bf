Imports H0322MH

''' <summary>The rules the grid cells rest on: tax classes, rebates, rounding and the line limit.</summary>
<Collection("UI")>
Public Class GridRuleTests
    Implements IDisposable

    Private mfrm As frmH0322MH

    ''' <summary>
    ''' Program.Close returns at once on Nothing, so Dispose is harmless when Open failed before
    ''' mfrm was set.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    <Fact>
    Public Sub TaxClasses_TaxIncludedCostIsTakenApartAndOnlyClass0IsTaxed()
        ' Each test opens its own window because two of them first change SYSTM through Open on
        ' the fresh database.
        mfrm = Open()
        StartSlip(mfrm, "300")
        HandLine(mfrm, 0, "6", "1", "1100")
        ' With supplier 300, department 6's cost of 1100 is stored as 1000, the tax taken out
        ' (1100 / 1.1).
        Assert.Equal(1000D, Run(Function() gudtMeisai(1).decDKIN))
        HandLine(mfrm, 1, "7", "1", "500")
        ' The base total is 1000 + 500 = 1,600, and departments 6 and 7 add no tax.
        Assert.Equal("1,600", Run(Function() mfrm.lblTDkei.Text))
        Assert.Equal("0", Run(Function() mfrm.txtTAX.Text))
        HandLine(mfrm, 2, "5", "1", "1000")
        ' Only the department 5 line is taxed: 100 on its 1000.
        Assert.Equal("100", Run(Function() mfrm.txtTAX.Text))
    End Sub

    <Fact>
    Public Sub Rebate_RaisesTheLineCostButNotTheBaseTotal()
        mfrm = Open()
        StartSlip(mfrm)
        HandLine(mfrm, 0, "5", "2", "1000")
        GoCell(mfrm, 0, "BUDUMIP") : Enter("10")
        ' Two pieces at 1000 with rebate 10 give a line cost of 2200 (2000 × 1.1), while the base
        ' total keeps the 2,000 before the rebate.
        Assert.Equal(2200D, Run(Function() gudtMeisai(1).decDKEI))
        Assert.Equal("2,000", Run(Function() mfrm.lblTDkei.Text))
    End Sub

    <Theory>
    <InlineData(0, 908)>
    <InlineData(1, 909)>
    Public Sub Rounding_FollowsTheSystemsFractionRule(intHasu As Integer, intBase As Integer)
        mfrm = Open("UPDATE SYSTM SET HASU = " & intHasu)
        StartSlip(mfrm)
        HandLine(mfrm, 0, "6", "1", "999")
        ' 999 / 1.1 is 908.18…; HASU 0 keeps 908 and HASU 1 gives 909.
        Assert.Equal(CDec(intBase), Run(Function() gudtMeisai(1).decSDKIN))
    End Sub

    <Fact>
    Public Sub LineLimit_RefusesARowPastTheSystemsLimit()
        mfrm = Open("UPDATE SYSTM SET SIDENGYO = 2")
        StartSlip(mfrm)
        Enter("4901234567894") : Enter("1")
        GoCell(mfrm, 1, "JAN") : Enter("4901234567917") : Enter("1")
        ' Moving to a third row with the limit at 2 raises the message, and after OK the caret is
        ' back on the second row.
        GoCell(mfrm, 2, "JAN")
        Assert.Equal("登録は最大 2行までです。  追加出来ません。", Message())
        Answer(DialogResult.OK)
        Assert.Equal(1, Run(Function() mfrm.mrsMeisai.CurrentRow.Index))
    End Sub
End Class
