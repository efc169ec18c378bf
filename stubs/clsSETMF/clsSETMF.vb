' Stand-in for the in-house clsSETMF.dll: set-product master (SETMF) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsSETMF

    Public Class mclsSETMF

        ''' <summary>One component of a set product.</summary>
        Public Structure Data
            Public mintGYO As Integer
            Public mlngJAN As Long
            Public mdecKOSU As Decimal
            Public mdecDKIN As Decimal
            Public mdecDKINS As Decimal
            Public mdecUKIN As Decimal
            Public mdecUKINS As Decimal
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ' key: the set product (store 0 under the store lock, set by the caller)
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        ''' <summary>Components 1..n of the last fncGetAll (element 0 unused).</summary>
        Public mudtSETMF As Data() = New Data(0) {}

        ''' <summary>Reads the components of the set into mudtSETMF(1..n) by line; returns n (0 none, -1 error).</summary>
        Public Function fncGetAll() As Integer
            mudtSETMF = New Data(0) {}
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT GYO, JAN, KOSU, DKIN, DKINS, UKIN, UKINS FROM SETMF" &
                " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD ORDER BY GYO",
                "KAISYA", mintKaisya, "TENPO", mintTenpo, "CD", mlngCd)
            If dtb Is Nothing Then Return -1
            ReDim mudtSETMF(dtb.Rows.Count)
            For i As Integer = 1 To dtb.Rows.Count
                Dim row As DataRow = dtb.Rows(i - 1)
                With mudtSETMF(i)
                    .mintGYO = CInt(row("GYO"))
                    .mlngJAN = CLng(row("JAN"))
                    .mdecKOSU = CDec(row("KOSU"))
                    .mdecDKIN = CDec(row("DKIN"))
                    .mdecDKINS = CDec(row("DKINS"))
                    .mdecUKIN = CDec(row("UKIN"))
                    .mdecUKINS = CDec(row("UKINS"))
                End With
            Next
            Return dtb.Rows.Count
        End Function

    End Class

End Namespace
