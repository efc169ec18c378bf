' Stand-in for the in-house clsTENPO.dll: store master (TENPO) access on the database stand-in.
' The program only creates it and hands over the connection and the common object.
Imports Oracle.DataAccess.Client

Namespace clsTENPO

    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
