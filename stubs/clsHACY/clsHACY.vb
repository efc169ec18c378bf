' Stand-in for the in-house clsHACY.dll: order-slip lines (HACYM) read on the database stand-in, to build
' a purchase slip from an order and to re-check order links; also runs the program's own SELECTs.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Oracle.DataAccess.Client

Namespace clsHACY

    Public Class ClsHACY

        ''' <summary>Order slip key; a zero S_DATE, TENPO or SIIRE matches any.</summary>
        Public Structure Data_Key
            Public intKAISYA As Integer
            Public intS_DATE As Integer
            Public intTENPO As Integer
            Public intKUBN As Integer
            Public intSIIRE As Integer
            Public intDENP As Integer
        End Structure

        ''' <summary>One order line (HACYM row).</summary>
        Public Structure Data_M
            Public intGYO As Integer
            Public intMGYO As Integer
            Public lngTANTO As Long
            Public intMAKER As Integer
            Public intBUMON As Integer
            Public lngJAN As Long
            Public intTOKUBAI As Integer
            Public intHAHOU As Integer
            Public intITAK As Integer
            Public intTAXKUBN As Integer
            Public decKOSU As Decimal
            Public decSDKIN As Decimal
            Public decSDKINS As Decimal
            Public decUKIN As Decimal
            Public decUKINS As Decimal
            Public strHINBAN As String
            Public strCOLONAME As String
            Public strSIZENAME As String
            Public intCOLONO As Integer
            Public intSIZENO As Integer
            Public intSIZEPAT As Integer
            Public intKISETU As Integer
            Public intNDATE As Integer
            Public intNDATE1 As Integer
            Public intGENKA As Integer
            Public intPRES As Integer
            Public intLABELNO As Integer
            Public strMEMO1 As String
            Public strMEMO2 As String
            Public intSIDATE As Integer
            Public decSIKOSU As Decimal
            Public intSIDENP As Integer
            Public intSIENDDATE As Integer
        End Structure

        Private Const C_WHERE As String = "KAISYA = :KAISYA AND (:S_DATE = 0 OR S_DATE = :S_DATE)" &
            " AND (:TENPO = 0 OR TENPO = :TENPO) AND (:KUBN = 0 OR KUBN = :KUBN) AND (:SIIRE = 0 OR SIIRE = :SIIRE)" &
            " AND DENP = :DENP AND (:GYO = 0 OR GYO = :GYO) AND DELDATE = 0"

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        ''' <summary>[sic] order lines read by FncHACYU_DATA_Get</summary>
        Public mintM_Raed_Max As Integer
        Public mudtKey As Data_Key
        Public mudtM As Data_M() = New Data_M(0) {}

        ''' <summary>Reads the order lines at mudtKey (intGyo 0 = all, else that line) into mudtM(1..);
        ''' the key's zero fields are filled from the first line. True when the read ran (even with no line).</summary>
        Public Function FncHACYU_DATA_Get(intGyo As Integer) As Boolean
            mintM_Raed_Max = 0
            mudtM = New Data_M(0) {}
            Try
                Dim dtb = fncTable("SELECT * FROM HACYM WHERE " & C_WHERE & " ORDER BY S_DATE DESC, TENPO, SIIRE, GYO", fncKey(intGyo))
                ReDim mudtM(dtb.Rows.Count)
                For i As Integer = 1 To dtb.Rows.Count
                    mudtM(i) = fncToUdt(Of Data_M)(dtb.Rows(i - 1))
                Next
                mintM_Raed_Max = dtb.Rows.Count
                If dtb.Rows.Count > 0 Then
                    Dim udtKey = fncToUdt(Of Data_Key)(dtb.Rows(0))
                    mudtKey.intKAISYA = udtKey.intKAISYA
                    mudtKey.intS_DATE = udtKey.intS_DATE
                    mudtKey.intTENPO = udtKey.intTENPO
                    mudtKey.intSIIRE = udtKey.intSIIRE
                End If
                Return True
            Catch ex As Exception
                subErr("FncHACYU_DATA_Get", ex)
                Return False
            End Try
        End Function

        ''' <summary>Counts the order lines at mudtKey (zero fields match any); -1 on error.</summary>
        Public Function FncHACYU_Check(blnFlag As Boolean) As Integer
            Try
                Return CInt(fncTable("SELECT COUNT(*) FROM HACYM WHERE " & C_WHERE, fncKey(0)).Rows(0)(0))
            Catch ex As Exception
                subErr("FncHACYU_Check", ex)
                Return -1
            End Try
        End Function

        ''' <summary>Runs strSQL into dtb (emptied first); the row count, or -1 on error.</summary>
        Public Function FncSQL_DataTable_EXEC(strSQL As String, dtb As DataTable) As Integer
            Try
                Using cmd As New OracleCommand(strSQL, mcnnMate)
                    dtb.Clear()
                    Return cmd.Fill(dtb)
                End Using
            Catch ex As Exception
                subErr(strSQL, ex)
                Return -1
            End Try
        End Function

        Private Function fncKey(intGyo As Integer) As Dictionary(Of String, Object)
            Return New Dictionary(Of String, Object) From {
                {"KAISYA", If(mudtKey.intKAISYA <> 0, mudtKey.intKAISYA, mintKaisya)}, {"S_DATE", mudtKey.intS_DATE},
                {"TENPO", mudtKey.intTENPO}, {"KUBN", mudtKey.intKUBN}, {"SIIRE", mudtKey.intSIIRE},
                {"DENP", mudtKey.intDENP}, {"GYO", intGyo}}
        End Function

        Private Function fncTable(strSQL As String, dic As Dictionary(Of String, Object)) As DataTable
            Dim dtb As New DataTable
            Using cmd As New OracleCommand(strSQL, mcnnMate)
                For Each kv In dic
                    cmd.Parameters.Add(kv.Key, kv.Value)
                Next
                cmd.Fill(dtb)
            End Using
            Return dtb
        End Function

        ''' <summary>A structure filled from the row's columns (field name without its type prefix; NULL text as "").</summary>
        Private Shared Function fncToUdt(Of T)(dr As DataRow) As T
            ' a ValueType variable, not Object: VB copies boxed structures held in Object variables
            Dim obj As ValueType = DirectCast(Activator.CreateInstance(GetType(T)), ValueType)
            For Each f As FieldInfo In GetType(T).GetFields()
                Dim strCol As String = Regex.Replace(f.Name, "^(int|dec|lng|str)", "").ToUpperInvariant()
                strCol = If(strCol = "COLONAME", "COLOR", If(strCol = "SIZENAME", "SSIZE", strCol))
                If Not dr.Table.Columns.Contains(strCol) Then Continue For
                Dim v As Object = dr(strCol)
                If IsDBNull(v) Then v = If(f.FieldType Is GetType(String), CObj(""), CObj(0))
                f.SetValue(obj, Convert.ChangeType(v, f.FieldType))
            Next
            Return DirectCast(CObj(obj), T)
        End Function

        Private Sub subErr(strWhere As String, ex As Exception)
            If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsHACY", strWhere, ex)
        End Sub

    End Class

End Namespace
