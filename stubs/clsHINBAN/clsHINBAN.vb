' Stand-in for the in-house clsHINBAN.dll: article-number master (HINBAN) access on the database stand-in.
' The program only creates it and hands over the connection and the common object.
Imports Oracle.DataAccess.Client

Namespace clsHINBAN

    Public Class mclsHINBAN
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
