' Stand-in helper shared (as a linked source file) by the in-house master-access stand-ins
' clsSYSTM, clsSNAME, clsTANTO, clsSIIRE, clsBUMON, clsSYOHN, clsSETMF: one keyed SELECT.
Imports Oracle.DataAccess.Client

Namespace MasterShared

    Friend Module modMasterDB

        ''' <summary>
        ''' Runs strSQL on cnn with the binds given as name/value pairs ("KAISYA", 1, "CD", 5)
        ''' and returns the rows; Nothing on a database error (logged through objCommDB).
        ''' </summary>
        Friend Function fncSelect(cnn As OracleConnection, objCommDB As clsCommDB.mclsCommDB,
                                  strSQL As String, ParamArray objBinds() As Object) As DataTable
            Try
                Using cmd As New OracleCommand(strSQL, cnn)
                    For i As Integer = 0 To objBinds.Length - 2 Step 2
                        cmd.Parameters.Add(CStr(objBinds(i)), objBinds(i + 1))
                    Next
                    Dim dtb As New DataTable
                    cmd.Fill(dtb)
                    Return dtb
                End Using
            Catch ex As Exception
                If objCommDB IsNot Nothing Then objCommDB.psbログ出力ERR(objCommDB.mstrPGMID, strSQL, ex)
                Return Nothing
            End Try
        End Function

        ''' <summary>The first row of fncSelect, Nothing when not found or on an error.</summary>
        Friend Function fncSelectRow(cnn As OracleConnection, objCommDB As clsCommDB.mclsCommDB,
                                     strSQL As String, ParamArray objBinds() As Object) As DataRow
            Dim dtb As DataTable = fncSelect(cnn, objCommDB, strSQL, objBinds)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then Return Nothing
            Return dtb.Rows(0)
        End Function

    End Module

End Namespace
