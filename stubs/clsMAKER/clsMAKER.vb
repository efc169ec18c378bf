' Stand-in for the in-house clsMAKER.dll: maker master (MAKER) access on the database stand-in.
' The program only creates it and hands over the connection and the common object.
Imports Oracle.DataAccess.Client

Namespace clsMAKER

    Public Class mclsMAKER
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
