' Stand-in for the in-house clsBUMON.dll: department master (BUMON) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsBUMON

    Public Class mclsBUMON

        ''' <summary>One department record.</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintCD As Integer
            Public mstrNM As String
            Public mintSIRTAX As Integer
            Public mintIKUBN As Integer
            Public mdecBUDUMIP As Decimal
            Public mdecBUDUMIKIN As Decimal
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtBUMON As Data() = New Data(0) {}

        ''' <summary>Reads the department mudtBUMON(0).mintKAISYA/mintCD into element 0; True when found.</summary>
        Public Function fnc部門_get() As Boolean
            mudtBUMON(0) = New Data With {.mintKAISYA = mudtBUMON(0).mintKAISYA, .mintCD = mudtBUMON(0).mintCD}   ' a miss leaves only the key
            Dim row As DataRow = fncSelectRow(mcnnMate, mobjcommDB,
                "SELECT NM, SIRTAX, IKUBN, BUDUMIP, BUDUMIKIN FROM BUMON WHERE KAISYA = :KAISYA AND CD = :CD",
                "KAISYA", mudtBUMON(0).mintKAISYA, "CD", mudtBUMON(0).mintCD)
            If row Is Nothing Then Return False
            With mudtBUMON(0)
                .mstrNM = row("NM").ToString()
                .mintSIRTAX = CInt(row("SIRTAX"))
                .mintIKUBN = CInt(row("IKUBN"))
                .mdecBUDUMIP = CDec(row("BUDUMIP"))
                .mdecBUDUMIKIN = CDec(row("BUDUMIKIN"))
            End With
            Return True
        End Function

    End Class

End Namespace
