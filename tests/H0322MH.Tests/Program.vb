Imports System.IO
Imports System.Xml.Linq
Imports H0322MH

''' <summary>Starts the real main window on fresh settings and a fresh database, and closes it.</summary>
Public Module Program
    Public ReadOnly gstrIni As String = Path.Combine(gstrBin, "INI", "共通設定.xml")

    ''' <summary>
    ''' Opens the main window. strSettings are "Xml...=value" changes of the common settings, or SQL
    ''' run on the fresh database before the start.
    ''' </summary>
    Public Function Open(ParamArray strSettings() As String) As frmH0322MH
        Dim xml = XDocument.Load(Path.Combine(gstrRepo, "stubs", "clsCommDB", "INI", "共通設定.xml"))
        For Each strSet As String In strSettings.Where(Function(x) x.StartsWith("Xml"))
            xml.Root.Element(strSet.Split("="c)(0)).Value = strSet.Split("="c)(1)
        Next
        If Environment.GetEnvironmentVariable("DB_PORT") <> "" Then
            xml.Root.Element("Xmlオラクル").Value = xml.Root.Element("Xmlオラクル").Value.Replace(":3307/", ":" & Environment.GetEnvironmentVariable("DB_PORT") & "/")
        End If
        xml.Save(gstrIni)
        File.Copy(Path.Combine(gstrRepo, "src", "INI", "H0322MH_仕入入力.xml"), Path.Combine(gstrBin, "INI", "H0322MH_仕入入力.xml"), True)
        Shell("bash stubs/db/start.sh fresh >/dev/null 2>&1")
        For Each strSet As String In strSettings.Where(Function(x) Not x.StartsWith("Xml"))
            Sql(strSet)
        Next
        Dim frm = Run(Function()
                          Dim f As New frmH0322MH
                          f.Show()
                          Return f
                      End Function)
        Assert.True(WaitFor(Function() frm.CntHP.mcntHP_NAME(9) <> "" AndAlso frm.CntFP.mcntFPintF_FUNC(1)), "the main window did not start")
        Idle()
        Return frm
    End Function

    ''' <summary>Closes the main window, answering what it still asks on the way.</summary>
    Public Sub Close(frm As frmH0322MH)
        If frm Is Nothing OrElse Run(Function() frm.IsDisposed OrElse Not frm.IsHandleCreated) Then Return
        Run(Sub() frm.BeginInvoke(New Action(Sub() If Not frm.IsDisposed Then frm.Close())))
        Dim dteEnd = Now.AddSeconds(15)
        Do Until Run(Function() frm.IsDisposed) OrElse Now > dteEnd
            For Each f In Run(Function() Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot frm).ToList())
                Run(Sub() f.DialogResult = DialogResult.Cancel)
            Next
            Threading.Thread.Sleep(100)
        Loop
    End Sub
End Module
