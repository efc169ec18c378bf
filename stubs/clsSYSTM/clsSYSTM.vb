' Stand-in for the in-house clsSYSTM.dll: system master (SYSTM) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsSYSTM

    Public Class mclsSYSTM

        ''' <summary>One system record (one per company).</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mstrNM As String
            Public mintSIRLOCK As Integer
            Public mintHASU As Integer
            Public mintSIDENGYO As Integer
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSYSTM As Data() = New Data(0) {}

        ''' <summary>Empties the record array to one element (0) for the key.</summary>
        Public Sub subシステム_Clear_All()
            mudtSYSTM = New Data(0) {}
        End Sub

        ''' <summary>Reads the system row of mudtSYSTM(0).mintKAISYA into element 0; True when found.</summary>
        Public Function fncシステム_get() As Boolean
            mudtSYSTM(0) = New Data With {.mintKAISYA = mudtSYSTM(0).mintKAISYA}   ' a miss leaves only the key
            Dim row As DataRow = fncSelectRow(mcnnMate, mobjcommDB,
                "SELECT NM, SIRLOCK, HASU, SIDENGYO FROM SYSTM WHERE KAISYA = :KAISYA",
                "KAISYA", mudtSYSTM(0).mintKAISYA)
            If row Is Nothing Then Return False
            With mudtSYSTM(0)
                .mstrNM = row("NM").ToString()
                .mintSIRLOCK = CInt(row("SIRLOCK"))
                .mintHASU = CInt(row("HASU"))
                .mintSIDENGYO = CInt(row("SIDENGYO"))
            End With
            Return True
        End Function

    End Class

End Namespace
