' Stand-in for the in-house clsTAGTR.dll: tag (price label) rows (TAGTR) of order and purchase slips on the
' database stand-in.
Imports Oracle.DataAccess.Client

Namespace clsTAGTR

    Public Class mclsTAGTR

        ''' <summary>One tag row.</summary>
        Public Structure Data
            Public mintLABELNO As Integer
            Public mdecKOSU As Decimal
            Public mdecTEIKA As Decimal
            Public mintCM1 As Integer
            Public mintCM2 As Integer
            Public mintHDATE As Integer
            Public mstrMEMO1 As String
            Public mstrMEMO2 As String
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        ' key of FncTAG_Get
        Public mintKAISYA As Integer
        Public mintS_DATE As Integer
        Public mintTENPO As Integer
        ''' <summary>slip kind: 33 order slip, 36 purchase slip</summary>
        Public mintDENPNO As Integer
        Public mintKUBN As Integer
        Public mintSIIRE As Integer
        Public mintDENP As Integer
        Public mintSEQ As Integer
        Public mintGYO As Integer
        Public mintMGYO As Integer
        ' the found row's count and issue date
        Public mdecKOSU As Decimal
        Public mintHDATE As Integer
        Public mudtTAGTR As Data() = New Data(0) {}

        ''' <summary>Reads the tag at the key into mudtTAGTR(0); True when found.</summary>
        Public Function FncTAG_Get() As Boolean
            mudtTAGTR = New Data(0) {}
            Try
                Using cmd As New OracleCommand("SELECT LABELNO, KOSU, TEIKA, CM1, CM2, HDATE, MEMO1, MEMO2 FROM TAGTR" &
                        " WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND DENPNO = :DENPNO AND KUBN = :KUBN" &
                        " AND SIIRE = :SIIRE AND DENP = :DENP AND SEQ = :SEQ AND GYO = :GYO AND MGYO = :MGYO", mcnnMate)
                    With cmd.Parameters
                        .Add("KAISYA", mintKAISYA) : .Add("S_DATE", mintS_DATE) : .Add("TENPO", mintTENPO)
                        .Add("DENPNO", mintDENPNO) : .Add("KUBN", mintKUBN) : .Add("SIIRE", mintSIIRE)
                        .Add("DENP", mintDENP) : .Add("SEQ", mintSEQ) : .Add("GYO", mintGYO) : .Add("MGYO", mintMGYO)
                    End With
                    Dim dtb As New DataTable
                    If cmd.Fill(dtb) = 0 Then Return False
                    Dim dr = dtb.Rows(0)
                    With mudtTAGTR(0)
                        .mintLABELNO = CInt(dr("LABELNO"))
                        .mdecKOSU = CDec(dr("KOSU"))
                        .mdecTEIKA = CDec(dr("TEIKA"))
                        .mintCM1 = CInt(dr("CM1"))
                        .mintCM2 = CInt(dr("CM2"))
                        .mintHDATE = CInt(dr("HDATE"))
                        .mstrMEMO1 = If(IsDBNull(dr("MEMO1")), Nothing, CStr(dr("MEMO1")))
                        .mstrMEMO2 = If(IsDBNull(dr("MEMO2")), Nothing, CStr(dr("MEMO2")))
                        mdecKOSU = .mdecKOSU
                        mintHDATE = .mintHDATE
                    End With
                    Return True
                End Using
            Catch ex As Exception
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsTAGTR", "FncTAG_Get", ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
