' Stand-in for the in-house clsSIIRE.dll: supplier master (SIIRE) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsSIIRE

    Public Class mclsSIIRE

        ''' <summary>One supplier record.</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintCD As Integer
            Public mstrNM As String
            Public mintSOUGAKU As Integer
            Public mintTAXKUBN As Integer
            Public mintTAXCOMP As Integer
            Public mintHAKUBN As Integer
            Public mintHAHOU As Integer
            Public mintDKEI_COMP As Integer
            Public mintUKEI_COMP As Integer
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSIIRE As Data() = New Data(0) {}

        ''' <summary>Reads the supplier mudtSIIRE(0).mintKAISYA/mintCD into element 0; True when found.</summary>
        Public Function fnc仕入先_get() As Boolean
            mudtSIIRE(0) = New Data With {.mintKAISYA = mudtSIIRE(0).mintKAISYA, .mintCD = mudtSIIRE(0).mintCD}   ' a miss leaves only the key
            Dim row As DataRow = fncSelectRow(mcnnMate, mobjcommDB,
                "SELECT NM, SOUGAKU, TAXKUBN, TAXCOMP, HAKUBN, HAHOU, DKEI_COMP, UKEI_COMP" &
                " FROM SIIRE WHERE KAISYA = :KAISYA AND CD = :CD",
                "KAISYA", mudtSIIRE(0).mintKAISYA, "CD", mudtSIIRE(0).mintCD)
            If row Is Nothing Then Return False
            With mudtSIIRE(0)
                .mstrNM = row("NM").ToString()
                .mintSOUGAKU = CInt(row("SOUGAKU"))
                .mintTAXKUBN = CInt(row("TAXKUBN"))
                .mintTAXCOMP = CInt(row("TAXCOMP"))
                .mintHAKUBN = CInt(row("HAKUBN"))
                .mintHAHOU = CInt(row("HAHOU"))
                .mintDKEI_COMP = CInt(row("DKEI_COMP"))
                .mintUKEI_COMP = CInt(row("UKEI_COMP"))
            End With
            Return True
        End Function

    End Class

End Namespace
