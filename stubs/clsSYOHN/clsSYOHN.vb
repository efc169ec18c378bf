' Stand-in for the in-house clsSYOHN.dll: product master (SYOHN) access on the database stand-in.
Imports Oracle.DataAccess.Client
Imports MasterShared.modMasterDB

Namespace clsSYOHN

    Public Class mclsSYOHN

        ''' <summary>One product record.</summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mlngCD As Long
            Public mstrNM As String
            Public mintMAKER As Integer
            Public mstrHINBAN As String
            Public mintBUMON As Integer
            Public mintSIIRE As Integer
            Public mstrCOLOR As String
            Public mstrSSIZE As String
            Public mintCOLONO As Integer
            Public mintSIZENO As Integer
            Public mintKISETU As Integer
            Public mintSETKUB As Integer
            Public mintITAK As Integer
            Public mintSIRTAX As Integer
            Public mdecDKIN As Decimal
            Public mdecDKINS As Decimal
            Public mdecUKIN As Decimal
            Public mdecUKINS As Decimal
            Public mdecSDKIN As Decimal
            Public mdecSDKINS As Decimal
            Public mdecTEIKA As Decimal
            Public mdecBUDUMI_P As Decimal
            Public mdecBUDUMI_PKIN As Decimal
            Public mdecBUDUMI_KIN As Decimal
            Public mintBUDUMI_FLG As Integer
            Public mintKIKAKCD1 As Integer
            Public mintKIKAKCD2 As Integer
            Public mintKIKAKCD3 As Integer
            Public mintKIKAKCD4 As Integer
            Public mintKIKAKCD5 As Integer
            Public mintKIKAKCD6 As Integer
            Public mintHINKUBN1 As Integer
            Public mintHINKUBN2 As Integer
            Public mintGENKA As Integer
            Public mintPRES As Integer
            Public mintDELDATE As Integer
        End Structure

        Private Const C_SQL As String = "SELECT * FROM SYOHN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD"

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSYOHN As Data() = New Data(0) {}
        ''' <summary>Store lock (その他名称 999/40): 1 = product rows are kept under store 0.</summary>
        Public mintSyohnTenpoLock As Integer

        ' key of fncSyohn_Check / fncSyohn_Check_NoDelete
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long

        ''' <summary>Empties the record array to one element (0) for the key.</summary>
        Public Sub sub商品_Clear_All()
            mudtSYOHN = New Data(0) {}
        End Sub

        ''' <summary>
        ''' Reads the product mudtSYOHN(0).mintKAISYA/mintTENPO/mlngCD into element 0; True when found
        ''' (deleted rows too: callers test mintDELDATE). The key fields are kept as given.
        ''' </summary>
        Public Function fnc商品_get() As Boolean
            mudtSYOHN(0) = New Data With {.mintKAISYA = mudtSYOHN(0).mintKAISYA, .mintTENPO = mudtSYOHN(0).mintTENPO, .mlngCD = mudtSYOHN(0).mlngCD}   ' a miss leaves only the key
            Dim row As DataRow = fncRow(mudtSYOHN(0).mintKAISYA, mudtSYOHN(0).mintTENPO, mudtSYOHN(0).mlngCD)
            If row Is Nothing Then Return False
            With mudtSYOHN(0)
                .mstrNM = row("NM").ToString()
                .mintMAKER = CInt(row("MAKER"))
                .mstrHINBAN = row("HINBAN").ToString()
                .mintBUMON = CInt(row("BUMON"))
                .mintSIIRE = CInt(row("SIIRE"))
                .mstrCOLOR = row("COLOR").ToString()
                .mstrSSIZE = row("SSIZE").ToString()
                .mintCOLONO = CInt(row("COLONO"))
                .mintSIZENO = CInt(row("SIZENO"))
                .mintKISETU = CInt(row("KISETU"))
                .mintSETKUB = CInt(row("SETKUB"))
                .mintITAK = CInt(row("ITAK"))
                .mintSIRTAX = CInt(row("SIRTAX"))
                .mdecDKIN = CDec(row("DKIN"))
                .mdecDKINS = CDec(row("DKINS"))
                .mdecUKIN = CDec(row("UKIN"))
                .mdecUKINS = CDec(row("UKINS"))
                .mdecSDKIN = CDec(row("SDKIN"))
                .mdecSDKINS = CDec(row("SDKINS"))
                .mdecTEIKA = CDec(row("TEIKA"))
                .mdecBUDUMI_P = CDec(row("BUDUMI_P"))
                .mdecBUDUMI_PKIN = CDec(row("BUDUMI_PKIN"))
                .mdecBUDUMI_KIN = CDec(row("BUDUMI_KIN"))
                .mintBUDUMI_FLG = CInt(row("BUDUMI_FLG"))
                .mintKIKAKCD1 = CInt(row("KIKAKCD1"))
                .mintKIKAKCD2 = CInt(row("KIKAKCD2"))
                .mintKIKAKCD3 = CInt(row("KIKAKCD3"))
                .mintKIKAKCD4 = CInt(row("KIKAKCD4"))
                .mintKIKAKCD5 = CInt(row("KIKAKCD5"))
                .mintKIKAKCD6 = CInt(row("KIKAKCD6"))
                .mintHINKUBN1 = CInt(row("HINKUBN1"))
                .mintHINKUBN2 = CInt(row("HINKUBN2"))
                .mintGENKA = CInt(row("GENKA"))
                .mintPRES = CInt(row("PRES"))
                .mintDELDATE = CInt(row("DELDATE"))
            End With
            Return True
        End Function

        ''' <summary>True when the product mintKaisya/mintTenpo/mlngCd exists (deleted or not).</summary>
        Public Function fncSyohn_Check() As Boolean
            Return fncRow(mintKaisya, mintTenpo, mlngCd) IsNot Nothing
        End Function

        ''' <summary>True when the product mintKaisya/mintTenpo/mlngCd exists and is not deleted.</summary>
        Public Function fncSyohn_Check_NoDelete() As Boolean
            Dim row As DataRow = fncRow(mintKaisya, mintTenpo, mlngCd)
            Return row IsNot Nothing AndAlso CInt(row("DELDATE")) = 0
        End Function

        ''' <summary>The product row (store 0 under the store lock); Nothing when not found or on an error.</summary>
        Private Function fncRow(intKAISYA As Integer, intTENPO As Integer, lngCD As Long) As DataRow
            If mintSyohnTenpoLock = 1 Then intTENPO = 0
            Return fncSelectRow(mcnnMate, mobjcommDB, C_SQL, "KAISYA", intKAISYA, "TENPO", intTENPO, "CD", lngCD)
        End Function

    End Class

End Namespace
