Imports H0322MH

''' <summary>J1 to J3: start, exit and clear.</summary>
<Collection("UI")>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly mfrm As frmH0322MH

    Public Sub New()
        mfrm = Program.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    <Fact>
    Public Sub Start_ShowsHeaderWithStaffAndIdleKeys()
        Assert.Equal("仕入入力", Run(Function() mfrm.CntHP.mcntHP_NAME(0)))
        Assert.Equal("山田 太郎", Run(Function() mfrm.CntHP.mcntHP_NAME(9)))
        Assert.Equal("[ 新規処理 ]", Run(Function() mfrm.lbl処理区分.Text))
        Assert.True(Run(Function() mfrm.CntFP.mcntFPintF_FUNC(6) AndAlso Not mfrm.CntFP.mcntFPintF_FUNC(12)))
    End Sub
End Class
