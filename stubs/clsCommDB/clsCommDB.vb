' Stand-in for the in-house clsCommDB.dll: the common start-up, settings, database and log object.
' The common settings are this stand-in's own XML file, INI\共通設定.xml under the start-up folder;
' the database is the MariaDB stand-in reached through the Oracle.DataAccess stand-in.
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports Oracle.DataAccess.Client

Namespace clsCommDB

    ''' <summary>The common settings, one member per setting of INI\共通設定.xml.</summary>
    Public Class Xml初期設定Data
        Public Xml会社 As Integer
        Public Xml店舗 As Integer
        Public Xml名称 As String
        Public Xml端末 As Integer
        Public Xml端末名称 As String
        Public Xml担当者 As String
        Public Xml複数起動 As Integer
        Public Xmlオラクル As String
        Public XmlCSV_READ_PATH As String
        Public XmlCSV_READ_PATHLast As String
        Public XmlCSV_READ_Last As Integer
        Public XmlCSV_WRITE_PATH As String
        Public XmlCSV_WRITE_PATHLast As String
        Public XmlCSV_WRITE_Last As Integer
        Public XmlEXCEL_PATH As String
        Public XmlPDF_PATH As String
        Public XmlLOG_PATH As String
        Public XmlLOG As String
        Public Xml端末Level As Integer
        Public Xml担当Level As String
        Public XmlメンテMode As Integer
        Public Xml実行チェック As Boolean
        Public XmlSuperPassWord As Integer
        Public XmlPrintNo As Integer
        Public Xml検索 As Integer
        Public Xml処理店舗 As Integer
        Public Xml週開始曜日 As Integer
        Public Xmlプリンター As String
        Public Xml合計検証 As Integer
        Public Xml複数実行 As Integer
        Public Xml履歴実行 As Integer
        Public XmlMATE As Integer
        Public Xml発仕分配 As Integer
        Public Xml伝票変更Pass As Integer
        Public Xml伝票削除Pass As Integer
        Public Xml下代表示 As Integer
    End Class

    Public Class mclsCommDB
        Public Const C_FILE_INI As String = "INI\共通設定.xml"

        Public mstrPATH As String = ""
        Public mstrPGMID As String = ""
        Public Xml初期設定 As New Xml初期設定Data
        Public mcnnMate As New OracleConnection
        Public mcmdMate As New OracleCommand
        Public gintSYS_TYPE As Integer = 0
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mintSirtzSEQ_999 As Integer
        Public mintLabelSEQ_999 As Integer
        ''' <summary>The common object last started or opened: cls共通処理 reads its connection and company.</summary>
        Public Shared mobjLast As mclsCommDB

        Private ReadOnly Property mstrIniFile As String
            Get
                Return Path.Combine(mstrPATH, C_FILE_INI.Replace("\"c, Path.DirectorySeparatorChar))
            End Get
        End Property

        ''' <summary>Reads the common settings and makes the (still closed) connection from Xmlオラクル.</summary>
        Public Function pfc共通開始(objForm As Object) As Boolean
            Try
                Using sr As New StreamReader(mstrIniFile, Encoding.UTF8)
                    Xml初期設定 = CType(New XmlSerializer(GetType(Xml初期設定Data)).Deserialize(sr), Xml初期設定Data)
                End Using
                If mcnnMate.State = ConnectionState.Closed Then mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mobjLast = Me
                psbログ出力("開始")
                Return True
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "pfc共通開始", ex)
                Return False
            End Try
        End Function

        ''' <summary>Writes the common settings back and logs the end.</summary>
        Public Sub psb共通終了()
            Using sw As New StreamWriter(mstrIniFile, False, New UTF8Encoding(False))
                Dim xs As New XmlSerializer(GetType(Xml初期設定Data))
                xs.Serialize(sw, Xml初期設定)
            End Using
            psbログ出力("終了")
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.Open()
                mobjLast = Me
                Return True
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "pfcDBOpen", ex)
                Return False
            End Try
        End Function

        Private Function fncScalar(strSQL As String) As Object
            Using cmd As New OracleCommand(strSQL, mcnnMate)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>The database server's date (yyyymmdd) and time (hhmmss).</summary>
        Public Sub pfcGetSysdate()
            mintSYSDATE = CInt(fncScalar("SELECT TO_CHAR(SYSDATE,'YYYYMMDD') FROM DUAL"))
            mintSYSDATE_Time = CInt(fncScalar("SELECT TO_CHAR(SYSDATE,'HH24MISS') FROM DUAL"))
        End Sub

        ''' <summary>The next purchase-slip number from the sequence SIRTZSEQ_999.</summary>
        Public Sub pfcGetSirtzSEQ_999()
            mintSirtzSEQ_999 = CInt(fncScalar("SELECT SIRTZSEQ_999.NEXTVAL FROM DUAL"))
        End Sub

        ''' <summary>The next label number from the sequence LABELSEQ_999.</summary>
        Public Sub pfcGetLabelSEQ_999()
            mintLabelSEQ_999 = CInt(fncScalar("SELECT LABELSEQ_999.NEXTVAL FROM DUAL"))
        End Sub

        Public Sub psbログ出力(strMsg As String)
            Try
                Dim strDir As String = If(Xml初期設定.XmlLOG_PATH, "LOG").Replace("\"c, Path.DirectorySeparatorChar)
                If Not Path.IsPathRooted(strDir) Then strDir = Path.Combine(mstrPATH, strDir)
                Directory.CreateDirectory(strDir)
                File.AppendAllText(Path.Combine(strDir, mstrPGMID & "_" & Now.ToString("yyyyMMdd") & ".log"),
                                   Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & mstrPGMID & vbTab & strMsg & vbCrLf, Encoding.UTF8)
            Catch
                ' a log that cannot be written stops nothing
            End Try
        End Sub

        Public Sub psbログ出力ERR(strPGMID As String, strSQL As String, objEx As Exception)
            psbログ出力("ERR " & strPGMID & " " & strSQL & If(objEx Is Nothing, "", " " & objEx.Message))
        End Sub

        Public Sub psbログ出力ERR_LOG(strPGMID As String, strSQL As String, objEx As Exception)
            psbログ出力ERR(strPGMID, strSQL, objEx)
        End Sub
    End Class

End Namespace
