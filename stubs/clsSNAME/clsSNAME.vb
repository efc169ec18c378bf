' Stand-in for the in-house clsSNAME.dll: other-name master (SNAME) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsSNAME

    Public Class mclsSNAME

        ''' <summary>One other-name record (settings under main 999, names under the other mains).</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mstrNM As String
            Public mdecVALUE1 As Decimal
            Public mdecVALUE2 As Decimal
        End Structure

        Private Const C_SQL As String = "SELECT NM, VALUE1, VALUE2 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB"

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSNAME As Data() = New Data(0) {}

        ' key and result of fncSname_Check
        Public mintKaisya As Integer
        Public mintMain As Integer
        Public mlngSub As Long
        Public mstrSname_Name As String = ""

        ''' <summary>Reads the row keyed by mudtSNAME(0) (KAISYA/MAIN/SUB) into element 0; True when found.</summary>
        Public Function fncその他名_get() As Boolean
            mudtSNAME(0) = New Data With {.mintKAISYA = mudtSNAME(0).mintKAISYA, .mintMAIN = mudtSNAME(0).mintMAIN, .mlngSUB = mudtSNAME(0).mlngSUB}   ' a miss leaves only the key
            Dim row As DataRow = fncSelectRow(mcnnMate, mobjcommDB, C_SQL,
                "KAISYA", mudtSNAME(0).mintKAISYA, "MAIN", mudtSNAME(0).mintMAIN, "SUB", mudtSNAME(0).mlngSUB)
            If row Is Nothing Then Return False
            With mudtSNAME(0)
                .mstrNM = row("NM").ToString()
                .mdecVALUE1 = CDec(row("VALUE1"))
                .mdecVALUE2 = CDec(row("VALUE2"))
            End With
            Return True
        End Function

        ''' <summary>True when the row keyed by mintKaisya/mintMain/mlngSub exists; its name goes to mstrSname_Name.</summary>
        Public Function fncSname_Check() As Boolean
            mstrSname_Name = ""
            Dim row As DataRow = fncSelectRow(mcnnMate, mobjcommDB, C_SQL,
                "KAISYA", mintKaisya, "MAIN", mintMain, "SUB", mlngSub)
            If row Is Nothing Then Return False
            mstrSname_Name = row("NM").ToString()
            Return True
        End Function

    End Class

End Namespace
