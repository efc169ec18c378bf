' Stand-in for the in-house FrmPassWard.dll: the password asked before slip change/delete mode.
' The password is the common setting XmlSuperPassWord (INI\共通設定.xml under the start-up folder).
Imports System.IO
Imports System.Xml.Serialization

Namespace FrmPassWard

    ''' <summary>
    ''' The number box of cls共通's password dialog; DialogResult Yes when the number typed is
    ''' XmlSuperPassWord, No when it is not, Cancel on cancel.
    ''' </summary>
    Public Class frmPassW
        Inherits cls共通.mFrmPassWord

        Public Sub New()
            Text = "パスワード"
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            If MyBase.ShowDialog() = DialogResult.OK Then
                DialogResult = If(mintPassWord = fncSuperPassWord(), DialogResult.Yes, DialogResult.No)
            End If
            Return DialogResult
        End Function

        ''' <summary>XmlSuperPassWord of the common settings, read as clsCommDB reads them.</summary>
        Private Shared Function fncSuperPassWord() As Integer
            Dim strFile As String = Path.Combine(Application.StartupPath,
                                                 clsCommDB.mclsCommDB.C_FILE_INI.Replace("\"c, Path.DirectorySeparatorChar))
            Using sr As New StreamReader(strFile, System.Text.Encoding.UTF8)
                Return CType(New XmlSerializer(GetType(clsCommDB.Xml初期設定Data)).Deserialize(sr), clsCommDB.Xml初期設定Data).XmlSuperPassWord
            End Using
        End Function
    End Class

End Namespace
