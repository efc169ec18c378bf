' Stand-in for the in-house clsTANTO.dll: staff master (TANTO) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsTANTO

    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ' key
        Public mintKAISYA As Integer
        Public mlngCD As Long
        ' result of fncTANTO_Check
        Public mstrTANTO_Name As String = ""
        Public mintPassWord As Integer
        Public mintLevel As Integer

        ''' <summary>Looks up the staff mintKAISYA/mlngCD; True when found (name, password, level filled).</summary>
        Public Function fncTANTO_Check() As Boolean
            mstrTANTO_Name = ""
            mintPassWord = 0
            mintLevel = 0
            Dim row As DataRow = fncSelectRow(mcnnMate, mobjcommDB,
                "SELECT NM, PASSWORD, LEVEL FROM TANTO WHERE KAISYA = :KAISYA AND CD = :CD",
                "KAISYA", mintKAISYA, "CD", mlngCD)
            If row Is Nothing Then Return False
            mstrTANTO_Name = row("NM").ToString()
            mintPassWord = CInt(row("PASSWORD"))
            mintLevel = CInt(row("LEVEL"))
            Return True
        End Function
    End Class

End Namespace
