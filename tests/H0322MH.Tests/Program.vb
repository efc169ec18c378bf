Imports System.IO
Imports H0322MH

''' <summary>Starts the real main window on fresh settings and a fresh database, and closes it.</summary>
Public Module Program
    Public Function Open() As frmH0322MH
        File.Copy(Path.Combine(gstrRepo, "stubs", "clsCommDB", "INI", "共通設定.xml"), Path.Combine(gstrBin, "INI", "共通設定.xml"), True)
        File.Copy(Path.Combine(gstrRepo, "src", "INI", "H0322MH_仕入入力.xml"), Path.Combine(gstrBin, "INI", "H0322MH_仕入入力.xml"), True)
        Shell("bash stubs/db/start.sh fresh >/dev/null 2>&1")
        Dim frm = Run(Function()
                          Dim f As New frmH0322MH
                          f.Show()
                          Return f
                      End Function)
        Assert.True(WaitFor(Function() frm.CntHP.mcntHP_NAME(9) <> "" AndAlso frm.CntFP.mcntFPintF_FUNC(1)), "the main window did not start")
        Idle()
        Return frm
    End Function

    Public Sub Close(frm As frmH0322MH)
        For Each f In Run(Function() Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot frm).ToList())
            Run(Sub() f.Close())
        Next
        Run(Sub() If Not frm.IsDisposed Then frm.Close())
        Idle()
    End Sub
End Module
