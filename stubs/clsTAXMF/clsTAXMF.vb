' Stand-in for the in-house clsTAXMF.dll: tax master (TAXMF) access on the database stand-in.
' The program only creates it and hands over the connection and the common object.
Imports Oracle.DataAccess.Client

Namespace clsTAXMF

    Public Class mclsTAXMF
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
