Imports System.IO
Imports H0322MH

''' <summary>The settings dialog (F17 = Shift+F5) for the header fields.</summary>
<Collection("UI")>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own instance of this class, so each fact opens a fresh screen here, and
    ''' Dispose closes it again.
    ''' </summary>
    Private ReadOnly mfrm As frmH0322MH = Open()
    ''' <summary>
    ''' The screen settings file sits in the INI folder beside the test binaries. The tests read it
    ''' straight from disk to see what the dialog actually saved.
    ''' </summary>
    Private ReadOnly mstrXml As String = Path.Combine(gstrBin, "INI", "H0322MH_仕入入力.xml")

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.Close(mfrm)
    End Sub

    ''' <summary>Presses F17, and types values into cells of the dialog as a person would (row, column, text).</summary>
    Private Function fncEdit(ParamArray strCells() As String) As frmH0322MH_設定
        ' With True, Key posts Shift down and up around F5 to the focused control. Dialog then
        ' polls for up to ten seconds and yields Nothing if the form never shows, which the
        ' NotNull check turns into a failure.
        Key(Keys.F5, True)
        Dim dlg = Dialog(Of frmH0322MH_設定)()
        Assert.NotNull(dlg)
        For Each strCell In strCells
            ' Each argument is "row,column,text", so "5,2,0" types 0 into row 5, column 2. The
            ' text itself must hold no comma, or the split would cut it short.
            Dim str = strCell.Split(","c)
            ' Selecting the cell and calling BeginEdit run on the UI thread, which makes the
            ' grid's editing box the focused control. Type then writes into that box.
            Run(Sub()
                    dlg.dgv項目.CurrentCell = dlg.dgv項目.Rows(CInt(str(0))).Cells(CInt(str(1)))
                    dlg.dgv項目.BeginEdit(True)
                End Sub)
            Type(str(2))
        Next
        Return dlg
    End Function

    <Fact>
    Public Sub F17Yes_HidesALevel0FieldRenamesAndSaves()
        ' The program writes the file in the system encoding and ends itself when it cannot read it back.
        Assert.True(Text.Encoding.Default.GetString(Text.Encoding.Default.GetBytes("備考")) = "備考",
                    "the system encoding cannot hold Japanese: the locale in LANG is not installed (see stubs/locale.sh)")
        ' The assertions below show the two edits: row 5 column 2 set to 0 hides the 備考 box and
        ' label, and row 4 column 1 renames the 仕入先 label to 取引先.
        Dim dlg = fncEdit("5,2,0", "4,1,取引先")
        ' Post queues the click with BeginInvoke rather than Invoke, so the test thread is not
        ' held while the click is handled. Closing is then found by polling.
        Post(Sub() dlg.btnYes.PerformClick())
        ' A closed dialog may be disposed or only hidden, so either state counts.
        Assert.True(WaitFor(Function() dlg.IsDisposed OrElse Not dlg.Visible))
        Assert.False(Run(Function() mfrm.txtBiko.Visible OrElse mfrm.lblBiko.Visible))
        Assert.Equal("取引先", Run(Function() mfrm.lblSiireCD.Text))
        Dim strFile = File.ReadAllText(mstrXml)
        Assert.Contains("<Xml備考>備考,0000,0001,0005,", strFile)
        Assert.Contains("<Xml仕入先>取引先,0001,", strFile)
    End Sub

    <Fact>
    Public Sub F17No_LeavesScreenAndFileAsTheyWere()
        ' The file text is taken before the dialog opens, so any write caused by pressing No would
        ' show as a difference at the end.
        Dim strBefore = File.ReadAllText(mstrXml)
        Dim dlg = fncEdit("5,2,0", "4,1,取引先")
        Post(Sub() dlg.btnNo.PerformClick())
        Assert.True(WaitFor(Function() dlg.IsDisposed OrElse Not dlg.Visible))
        Assert.True(Run(Function() mfrm.txtBiko.Visible AndAlso mfrm.lblBiko.Visible))
        Assert.Equal("仕入先", Run(Function() mfrm.lblSiireCD.Text))
        ' The level is read from the program's own gudt項目 array, not from the screen, so the
        ' in-memory setting is checked as well.
        Assert.Equal(1, gudt項目(7).intLevel)
        Assert.Equal(strBefore, File.ReadAllText(mstrXml))
    End Sub
End Class
