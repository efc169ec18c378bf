' Stand-in for the in-house clsSITZ.dll: purchase slips (SITZT header/total, SITZM lines) on the database
' stand-in, with what a saved slip brings along: new products (SYOHN), article numbers (HINBAN), tags (TAGTR)
' and the received quantities of linked order lines (HACYM). Each slip is written in one transaction.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Oracle.DataAccess.Client

Namespace clsSITZ

    Public Class ClsSITZ

        ''' <summary>Slip key (SITZT/SITZM key columns) and the ledger-check flag.</summary>
        Public Structure Data_Key
            Public intKAISYA As Integer
            Public intS_DATE As Integer
            Public intTENPO As Integer
            Public intKUBN As Integer
            Public intSIIRE As Integer
            Public intSEQ As Integer
            Public intDDATE As Integer
            Public intDENP As Integer
            Public intCYOUAI As Integer
        End Structure

        ''' <summary>Slip header/total: one SITZT row.</summary>
        Public Structure Data_T
            Public intGYO As Integer
            Public lngTANTO As Long
            Public decTKOSU As Decimal
            Public decTDKEI As Decimal
            Public decTDKEIS As Decimal
            Public decTDKEIN As Decimal
            Public decTUKEI As Decimal
            Public decTUKEIS As Decimal
            Public decTUKEIN As Decimal
            Public decTSDKEI As Decimal
            Public decTSDKEIS As Decimal
            Public decTSDKEIN As Decimal
            Public decTSKKEI As Decimal
            Public decTSKKEIS As Decimal
            Public decTSKKEIN As Decimal
            Public decTKKEI As Decimal
            Public decTKKEIS As Decimal
            Public decTKKEIN As Decimal
            Public decTPKEIN As Decimal
            Public decSZEI_TAISYO_D As Decimal
            Public decSZEI_TAISYO_U As Decimal
            Public decSZEI_TAISYO_SD As Decimal
            Public decSZEI_TAISYO_K As Decimal
            Public decSZEI_TAISYO_SK As Decimal
            Public decUZEI_TAISYO_D As Decimal
            Public decUZEI_TAISYO_U As Decimal
            Public decHZEI_TAISYO_D As Decimal
            Public decHZEI_TAISYO_U As Decimal
            Public decNEBIKI As Decimal
            Public decSORYO As Decimal
            Public decTAXKIN As Decimal
            Public decTAXKKIN As Decimal
            Public decTAXSKKIN As Decimal
            Public intITAK As Integer
            Public decSKEI As Decimal
            Public lngTEGATA As Long
            Public intTEDATE As Integer
            Public decTESURYO As Decimal
            Public lngZAN As Long
            Public strMEMO As String
            Public intDENPR As Integer
        End Structure

        ''' <summary>Slip line: one SITZM row, plus screen state, old values and tag/order values.</summary>
        Public Structure Data_M
            ' SITZM columns
            Public intGYO As Integer
            Public intBGYO As Integer
            Public intMKUBN As Integer
            Public lngTANTO As Long
            Public intMAKER As Integer
            Public intBUMON As Integer
            Public lngJAN As Long
            Public strNAME As String
            Public strHINKUBNNM As String
            Public strKISETUNM As String
            Public strBUMONNM As String
            Public strHINBAN As String
            Public strCOLONAME As String
            Public strSIZENAME As String
            Public intCOLONO As Integer
            Public intSIZENO As Integer
            Public intSIZEPAT As Integer
            Public intKISETU As Integer
            Public intKIKAKCD1 As Integer
            Public intKIKAKCD2 As Integer
            Public intKIKAKCD3 As Integer
            Public intKIKAKCD4 As Integer
            Public intKIKAKCD5 As Integer
            Public intKIKAKCD6 As Integer
            Public intHINKUBN1 As Integer
            Public intHINKUBN2 As Integer
            Public intTOKUBAI As Integer
            Public intZKOSIN As Integer
            Public intHAHOU As Integer
            Public intITAK As Integer
            Public intTAXKUBN As Integer
            Public intSIRTAX As Integer
            Public intGENKA As Integer
            Public intPRES As Integer
            Public intMGyo As Integer
            Public decKOSU As Decimal
            Public decTEIKA As Decimal
            Public decDKIN As Decimal
            Public decDKINS As Decimal
            Public decDKINN As Decimal
            Public decUKIN As Decimal
            Public decUKINS As Decimal
            Public decUKINN As Decimal
            Public decDKEI As Decimal
            Public decDKEIS As Decimal
            Public decDKEIN As Decimal
            Public decUKEI As Decimal
            Public decUKEIS As Decimal
            Public decUKEIN As Decimal
            Public decSDKIN As Decimal
            Public decSDKINS As Decimal
            Public decSDKINN As Decimal
            Public decSDKEI As Decimal
            Public decSDKEIS As Decimal
            Public decSDKEIN As Decimal
            Public decKKEI As Decimal
            Public decKKEIS As Decimal
            Public decKKEIN As Decimal
            Public decSKKEI As Decimal
            Public decSKKEIS As Decimal
            Public decSKKEIN As Decimal
            Public decPKEIN As Decimal
            Public decBUDUMI_P As Decimal
            Public decBUDUMI_PKIN As Decimal
            Public decBUDUMI_KIN As Decimal
            Public decBUDUMI_PKEI As Decimal
            Public decBUDUMI_KEI As Decimal
            Public intBUDUMI_FLG As Integer
            Public intNDATE As Integer
            Public intNDATE1 As Integer
            Public intHSDate As Integer
            Public intHTenpo As Integer
            Public intHSiire As Integer
            Public intHDenp As Integer
            Public intHGyo As Integer
            Public intSIENDDATE As Integer
            ' screen / processing state
            Public intLine As Integer
            Public intchkDelete As Integer
            Public intERR As Integer
            Public intJAN_Flag As Integer
            Public intHINBAN_Flag As Integer
            Public intTAG_Flag As Integer
            Public intALL_DKIN_Chg As Integer
            Public decBUDUMI_P1 As Decimal
            Public decBUDUMI_KIN1 As Decimal
            ' values as read
            Public lngJan_Old As Long
            Public decZKOSU_Old As Decimal
            Public decZDKEI_Old As Decimal
            Public decZUKEI_Old As Decimal
            ' linked order line (HACYM received columns)
            Public intHSIDate As Integer
            Public intHSIKosu As Integer
            Public intHSIDenp As Integer
            Public intHSIENDDate As Integer
            ' tag (TAGTR)
            Public intLABELNO As Integer
            Public decTAGKOSU As Decimal
            Public decTAGTEIKA As Decimal
            Public intCM1 As Integer
            Public intCM2 As Integer
            Public strMEMO1_TAG As String
            Public strMEMO2_TAG As String
        End Structure

        Private Const C_KEY As String = "KAISYA,S_DATE,TENPO,KUBN,SIIRE,SEQ,DDATE,DENP"
        Private Const C_WHERE As String = "KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND KUBN = :KUBN" &
            " AND SIIRE = :SIIRE AND SEQ = :SEQ AND DDATE = :DDATE AND DENP = :DENP"
        ' partial key: a zero field matches any (SEQ is left out)
        Private Const C_WHERE_ANY As String = "KAISYA = :KAISYA AND (:S_DATE = 0 OR S_DATE = :S_DATE)" &
            " AND (:TENPO = 0 OR TENPO = :TENPO) AND (:KUBN = 0 OR KUBN = :KUBN) AND (:SIIRE = 0 OR SIIRE = :SIIRE)" &
            " AND (:DDATE = 0 OR DDATE = :DDATE) AND (:DENP = 0 OR DENP = :DENP) AND DELDATE = 0"
        ' tags of a purchase slip are kept under slip kind 36, division 1 (as the program reads them)
        Private Const C_WHERE_TAG As String = "KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND DENPNO = 36" &
            " AND KUBN = 1 AND SIIRE = :SIIRE AND DENP = :DENP AND SEQ = :SEQ"
        Private Const C_T As String = "GYO,TANTO,TKOSU,TDKEI,TDKEIS,TDKEIN,TUKEI,TUKEIS,TUKEIN,TSDKEI,TSDKEIS,TSDKEIN," &
            "TSKKEI,TSKKEIS,TSKKEIN,TKKEI,TKKEIS,TKKEIN,TPKEIN,SZEI_TAISYO_D,SZEI_TAISYO_U,SZEI_TAISYO_SD,SZEI_TAISYO_K," &
            "SZEI_TAISYO_SK,UZEI_TAISYO_D,UZEI_TAISYO_U,HZEI_TAISYO_D,HZEI_TAISYO_U,NEBIKI,SORYO,TAXKIN,TAXKKIN,TAXSKKIN," &
            "ITAK,SKEI,TEGATA,TEDATE,TESURYO,ZAN,MEMO,DENPR"
        Private Const C_M As String = "MKUBN,TANTO,MAKER,BUMON,JAN,NAME,HINKUBNNM,KISETUNM,BUMONNM,HINBAN,COLOR,SSIZE," &
            "COLONO,SIZENO,SIZEPAT,KISETU,KIKAKCD1,KIKAKCD2,KIKAKCD3,KIKAKCD4,KIKAKCD5,KIKAKCD6,HINKUBN1,HINKUBN2,TOKUBAI," &
            "ZKOSIN,HAHOU,ITAK,TAXKUBN,SIRTAX,GENKA,PRES,MGYO,KOSU,TEIKA,DKIN,DKINS,DKINN,UKIN,UKINS,UKINN,DKEI,DKEIS," &
            "DKEIN,UKEI,UKEIS,UKEIN,SDKIN,SDKINS,SDKINN,SDKEI,SDKEIS,SDKEIN,KKEI,KKEIS,KKEIN,SKKEI,SKKEIS,SKKEIN,PKEIN," &
            "BUDUMI_P,BUDUMI_PKIN,BUDUMI_KIN,BUDUMI_PKEI,BUDUMI_KEI,BUDUMI_FLG,NDATE,NDATE1,HSDATE,HTENPO,HSIIRE,HDENP," &
            "HGYO,SIENDDATE"
        ' new product from a line: product column = line column
        Private Const C_SYOHN As String = "MAKER,HINBAN,BUMON,COLOR,SSIZE,COLONO,SIZENO,KISETU,ITAK,SIRTAX,DKIN,DKINS," &
            "UKIN,UKINS,SDKIN,SDKINS,TEIKA,BUDUMI_P,BUDUMI_PKIN,BUDUMI_KIN,BUDUMI_FLG,KIKAKCD1,KIKAKCD2,KIKAKCD3," &
            "KIKAKCD4,KIKAKCD5,KIKAKCD6,HINKUBN1,PRES"

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        Public mintTNMTNO As Integer
        Public mlngTANTO As Long
        Public mstrPGMID As String = ""
        ''' <summary>[sic] lines read by FncSITZ_DATA_Get</summary>
        Public mintM_Raed_Max As Integer
        Public mintM_udt_Max As Integer
        Public mintMB_udt_Max As Integer
        Public mudtKey As Data_Key
        Public mudtT As Data_T
        Public mudtM As Data_M() = New Data_M(0) {}
        Public mudtMB As Data_M() = New Data_M(0) {}

        Private mudtKeyRead As Data_Key         ' the slip last read: what Update/Delete replace
        Private mblnRead As Boolean
        Private mtrn As OracleTransaction
        Private mintDate As Integer
        Private mintTime As Integer

        ''' <summary>Counts the live slips matching mudtKey (zero fields match any); &lt; 0 on error.</summary>
        Public Function FncSITZ_Check_SEQ() As Integer
            Try
                Return CInt(fncTable("SELECT COUNT(*) FROM SITZT WHERE " & C_WHERE_ANY, fncKey(mudtKey)).Rows(0)(0))
            Catch ex As Exception
                subErr("FncSITZ_Check_SEQ", ex)
                Return -1
            End Try
        End Function

        ''' <summary>Completes mudtKey (SEQ and the zero fields) from the matching live slip.</summary>
        Public Function FncSITZ_SEQ_Get() As Boolean
            Try
                Dim dtb = fncTable("SELECT " & C_KEY & ",CYOUAI FROM SITZT WHERE " & C_WHERE_ANY &
                                   " ORDER BY S_DATE DESC, SEQ DESC", fncKey(mudtKey))
                If dtb.Rows.Count = 0 Then Return False
                mudtKey = fncToUdt(Of Data_Key)(dtb.Rows(0))
                Return True
            Catch ex As Exception
                subErr("FncSITZ_SEQ_Get", ex)
                Return False
            End Try
        End Function

        ''' <summary>Reads the slip at mudtKey into mudtT and mudtM(1..mintM_Raed_Max).</summary>
        Public Function FncSITZ_DATA_Get() As Boolean
            mintM_Raed_Max = 0
            mudtM = New Data_M(0) {}
            Try
                Dim dicKey = fncKey(mudtKey)
                Dim dtbT = fncTable("SELECT * FROM SITZT WHERE " & C_WHERE & " AND DELDATE = 0", dicKey)
                If dtbT.Rows.Count = 0 Then Return False
                mudtT = fncToUdt(Of Data_T)(dtbT.Rows(0))
                mudtKey.intCYOUAI = CInt(dtbT.Rows(0)("CYOUAI"))
                ' a line whose product (live) or department is missing comes back marked 99999999
                dicKey("STENPO") = fncSyohnTenpo()
                Dim dtbM = fncTable("SELECT A.*, CASE WHEN (A.JAN > 0 AND NOT EXISTS (SELECT 1 FROM SYOHN B" &
                    " WHERE B.KAISYA = A.KAISYA AND B.TENPO = :STENPO AND B.CD = A.JAN AND B.DELDATE = 0))" &
                    " OR NOT EXISTS (SELECT 1 FROM BUMON F WHERE F.KAISYA = A.KAISYA AND F.CD = A.BUMON)" &
                    " THEN 99999999 ELSE 0 END AS ERR FROM SITZM A WHERE " & C_WHERE & " AND BGYO = 0 ORDER BY GYO", dicKey)
                ReDim mudtM(dtbM.Rows.Count)
                For i As Integer = 1 To dtbM.Rows.Count
                    mudtM(i) = fncToUdt(Of Data_M)(dtbM.Rows(i - 1))
                    mudtM(i).decBUDUMI_P1 = mudtM(i).decBUDUMI_P
                    mudtM(i).decBUDUMI_KIN1 = mudtM(i).decBUDUMI_KIN
                Next
                mintM_Raed_Max = dtbM.Rows.Count
                mudtKeyRead = mudtKey
                mblnRead = True
                Return True
            Catch ex As Exception
                subErr("FncSITZ_DATA_Get", ex)
                Return False
            End Try
        End Function

        Public Function FncSITZ_Insert_Syori() As Boolean
            Return fncWrite(False, True)
        End Function

        ''' <summary>Replaces the slip last read (or at mudtKey) by the one in mudtKey/mudtT/mudtM/mudtMB.</summary>
        Public Function FncSITZ_Update_Syori() As Boolean
            Return fncWrite(True, True)
        End Function

        ''' <summary>Marks the slip deleted (SITZT.DELDATE) and takes its quantities out of linked order lines.</summary>
        Public Function FncSITZ_Delete_Syori() As Boolean
            Return fncWrite(True, False)
        End Function

        ''' <summary>Clears the print mark (DENPR) of the company's slips of terminal intTNMTNO.</summary>
        Public Function FncSITZ_Update_DENPR(intTNMTNO As Integer) As Boolean
            Try
                fncRun("UPDATE SITZT SET DENPR = 0 WHERE KAISYA = :KAISYA AND TNMTNO = :TNMTNO AND DENPR <> 0",
                       New Dictionary(Of String, Object) From {{"KAISYA", fncKaisya()}, {"TNMTNO", intTNMTNO}})
                Return True
            Catch ex As Exception
                subErr("FncSITZ_Update_DENPR", ex)
                Return False
            End Try
        End Function

        ''' <summary>Runs strSQL into dtb (emptied first); the row count, or -1 on error.</summary>
        Public Function FncSQL_DataTable_EXEC(strSQL As String, dtb As DataTable) As Integer
            Try
                Return fncRun(strSQL, Nothing, dtb)
            Catch ex As Exception
                subErr(strSQL, ex)
                Return -1
            End Try
        End Function

        ' ---- writing ----

        ''' <summary>blnOld: the existing slip goes (replaced or marked deleted); blnNew: the slip is written.</summary>
        Private Function fncWrite(blnOld As Boolean, blnNew As Boolean) As Boolean
            Dim udtOld As Data_Key = If(mblnRead, mudtKeyRead, mudtKey)
            mudtKey.intKAISYA = fncKaisya()
            If udtOld.intKAISYA = 0 Then udtOld.intKAISYA = mudtKey.intKAISYA
            If mobjcommDB IsNot Nothing Then
                mobjcommDB.pfcGetSysdate()
                mintDate = mobjcommDB.mintSYSDATE
                mintTime = mobjcommDB.mintSYSDATE_Time
            Else
                mintDate = CInt(Now.ToString("yyyyMMdd"))
                mintTime = CInt(Now.ToString("HHmmss"))
            End If
            Dim dicGyo As New Dictionary(Of Integer, Integer)      ' line index -> stored GYO
            Dim blnRead(mintM_udt_Max) As Boolean
            Try
                ' a line was read from the slip when it has a GYO not used by an earlier line ("+" copies GYO)
                Dim lstGyo As New HashSet(Of Integer)
                For i As Integer = 1 To mintM_udt_Max
                    blnRead(i) = blnOld AndAlso mudtM(i).intGYO > 0 AndAlso lstGyo.Add(mudtM(i).intGYO)
                Next
                mtrn = mcnnMate.BeginTransaction()
                Dim intSETDATE As Integer = mintDate
                If blnOld Then
                    Dim dicOld = fncKey(udtOld)
                    Dim dtb = fncTable("SELECT SETDATE FROM SITZT WHERE " & C_WHERE & " AND DELDATE = 0", dicOld)
                    If dtb.Rows.Count = 0 Then Throw New InvalidOperationException("slip not found")
                    intSETDATE = CInt(dtb.Rows(0)(0))
                    fncRun("DELETE FROM TAGTR WHERE " & C_WHERE_TAG & " AND HDATE = 0", dicOld)
                    If blnNew Then
                        fncRun("DELETE FROM SITZM WHERE " & C_WHERE, dicOld)
                        fncRun("DELETE FROM SITZT WHERE " & C_WHERE, dicOld)
                    Else
                        fncRun("UPDATE SITZT SET DELDATE = :SYSDATE, HENDATE = :SYSDATE, KOSDATE = :SYSDATE, KOSTIME = :SYSTIME," &
                               " TNMTNO = :TNMTNO, PGMID = :PGMID WHERE " & C_WHERE, fncAudit(dicOld))
                    End If
                End If

                If blnNew Then
                    ' SEQ: kept when the key is unchanged, otherwise the next free one for the key
                    Dim udtCmp As Data_Key = mudtKey
                    udtCmp.intSEQ = udtOld.intSEQ
                    udtCmp.intCYOUAI = udtOld.intCYOUAI
                    If blnOld AndAlso udtCmp.Equals(udtOld) Then
                        mudtKey.intSEQ = udtOld.intSEQ
                    Else
                        mudtKey.intSEQ = CInt(fncTable("SELECT NVL(MAX(SEQ), 0) + 1 FROM SITZT WHERE KAISYA = :KAISYA AND S_DATE = :S_DATE" &
                            " AND TENPO = :TENPO AND KUBN = :KUBN AND SIIRE = :SIIRE AND DDATE = :DDATE AND DENP = :DENP",
                            fncKey(mudtKey)).Rows(0)(0))
                    End If
                    Dim intMax As Integer = 0
                    For i As Integer = 1 To mintM_udt_Max
                        If blnRead(i) Then intMax = Math.Max(intMax, mudtM(i).intGYO)
                    Next
                    Dim intSyohnTenpo As Integer = fncSyohnTenpo()
                    For i As Integer = 1 To mintM_udt_Max
                        If mudtM(i).intchkDelete = 1 Then Continue For
                        Dim intGyo As Integer = mudtM(i).intGYO
                        If Not blnRead(i) Then intMax += 1 : intGyo = intMax
                        dicGyo(i) = intGyo
                        subWriteLine(mudtM(i), intGyo, 0, intSyohnTenpo)
                    Next
                    ' set components go under their set line (same screen line), BGYO = component row
                    For j As Integer = 1 To mintMB_udt_Max
                        If dicGyo.ContainsKey(mudtMB(j).intLine) Then
                            subWriteLine(mudtMB(j), dicGyo(mudtMB(j).intLine), If(mudtMB(j).intBGYO > 0, mudtMB(j).intBGYO, j), -1)
                        End If
                    Next
                    Dim dicT = fncPrm(mudtT, C_T, fncKey(mudtKey))
                    dicT("GYO") = dicGyo.Count
                    If mudtT.lngTANTO = 0 Then dicT("TANTO") = mlngTANTO
                    dicT("CYOUAI") = mudtKey.intCYOUAI
                    dicT("SETDATE") = intSETDATE
                    dicT("HENDATE") = mintDate
                    dicT("KOSDATE") = mintDate
                    dicT("KOSTIME") = mintTime
                    dicT("TNMTNO") = mintTNMTNO
                    dicT("PGMID") = mstrPGMID
                    fncInsert("SITZT", dicT)
                End If

                ' received quantities of linked order lines: + this quantity, - the quantity as read
                For i As Integer = 1 To mintM_udt_Max
                    With mudtM(i)
                        If .intHDenp <= 0 OrElse .intHGyo <= 0 Then Continue For
                        Dim decNew As Decimal = If(blnNew AndAlso .intchkDelete = 0, .decKOSU, 0D)
                        Dim decOld As Decimal = If(blnRead(i), .decZKOSU_Old, 0D)
                        If decNew = decOld AndAlso decNew = 0 Then Continue For
                        fncRun("UPDATE HACYM SET SIENDDATE = CASE WHEN SIKOSU + :ZOU >= KOSU THEN :SIDATE ELSE 0 END," &
                               " SIDATE = CASE WHEN :LIVE = 1 THEN :SIDATE WHEN SIKOSU + :ZOU <= 0 THEN 0 ELSE SIDATE END," &
                               " SIDENP = CASE WHEN :LIVE = 1 THEN :SIDENP WHEN SIKOSU + :ZOU <= 0 THEN 0 ELSE SIDENP END," &
                               " SIKOSU = SIKOSU + :ZOU" &
                               " WHERE KAISYA = :KAISYA AND S_DATE = :HSDATE AND TENPO = :HTENPO AND KUBN = 1" &
                               " AND SIIRE = :HSIIRE AND DENP = :HDENP AND GYO = :HGYO",
                               New Dictionary(Of String, Object) From {
                                   {"ZOU", decNew - decOld}, {"SIDATE", mudtKey.intS_DATE}, {"SIDENP", mudtKey.intDENP},
                                   {"LIVE", If(decNew > 0, 1, 0)}, {"KAISYA", mudtKey.intKAISYA}, {"HSDATE", .intHSDate},
                                   {"HTENPO", .intHTenpo}, {"HSIIRE", .intHSiire}, {"HDENP", .intHDenp}, {"HGYO", .intHGyo}})
                    End With
                Next

                mtrn.Commit()
            Catch ex As Exception
                If mtrn IsNot Nothing Then mtrn.Rollback()
                subErr("FncSITZ_" & If(blnNew, If(blnOld, "Update", "Insert"), "Delete") & "_Syori", ex)
                Return False
            Finally
                mtrn = Nothing
            End Try

            ' new lines keep the number they were stored under
            For Each kv In dicGyo
                mudtM(kv.Key).intGYO = kv.Value
            Next
            If blnNew Then
                mudtKeyRead = mudtKey
                mblnRead = True
            Else
                mblnRead = False
            End If
            Return True
        End Function

        ''' <summary>One SITZM row, and what its flags ask for (intSyohnTenpo &lt; 0: a set component, no flags).</summary>
        Private Sub subWriteLine(udtM As Data_M, intGyo As Integer, intBGyo As Integer, intSyohnTenpo As Integer)
            Dim dic = fncPrm(udtM, C_M, fncKey(mudtKey))
            dic("GYO") = intGyo
            dic("BGYO") = intBGyo
            fncInsert("SITZM", dic)
            If intSyohnTenpo < 0 Then Return

            If udtM.intJAN_Flag = 2 AndAlso udtM.lngJAN > 0 Then
                ' a new product, under the store the products are kept at
                Dim dicS = fncPrm(udtM, C_SYOHN)
                dicS("KAISYA") = mudtKey.intKAISYA
                dicS("TENPO") = intSyohnTenpo
                dicS("CD") = udtM.lngJAN
                If CInt(fncTable("SELECT COUNT(*) FROM SYOHN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD", dicS).Rows(0)(0)) = 0 Then
                    dicS("NM") = udtM.strNAME
                    dicS("SETKUB") = udtM.intMKUBN
                    dicS("SIIRE") = mudtKey.intSIIRE
                    dicS("SETDATE") = mintDate
                    dicS("HENDATE") = mintDate
                    dicS("KOSDATE") = mintDate
                    dicS("KOSTIME") = mintTime
                    dicS("TNMTNO") = mintTNMTNO
                    dicS("PGMID") = mstrPGMID
                    fncInsert("SYOHN", dicS)
                End If
            End If

            If udtM.intHINBAN_Flag = 2 AndAlso Trim(udtM.strHINBAN) <> "" Then
                Dim dicH As New Dictionary(Of String, Object) From {
                    {"KAISYA", mudtKey.intKAISYA}, {"MAKER", udtM.intMAKER}, {"HINBAN", udtM.strHINBAN}}
                If CInt(fncTable("SELECT COUNT(*) FROM HINBAN WHERE KAISYA = :KAISYA AND MAKER = :MAKER AND HINBAN = :HINBAN", dicH).Rows(0)(0)) = 0 Then
                    fncInsert("HINBAN", dicH)
                End If
            End If

            If udtM.intTAG_Flag = 2 Then
                Dim dicG = fncKey(mudtKey)
                dicG("GYO") = intGyo
                fncRun("DELETE FROM TAGTR WHERE " & C_WHERE_TAG & " AND GYO = :GYO AND MGYO = 0", dicG)
                Dim dicTag As New Dictionary(Of String, Object) From {
                    {"KAISYA", mudtKey.intKAISYA}, {"S_DATE", mudtKey.intS_DATE}, {"TENPO", mudtKey.intTENPO},
                    {"DENPNO", 36}, {"KUBN", 1}, {"SIIRE", mudtKey.intSIIRE}, {"DENP", mudtKey.intDENP},
                    {"SEQ", mudtKey.intSEQ}, {"GYO", intGyo}, {"MGYO", 0}, {"LABELNO", udtM.intLABELNO},
                    {"KOSU", udtM.decTAGKOSU}, {"TEIKA", udtM.decTAGTEIKA}, {"CM1", udtM.intCM1}, {"CM2", udtM.intCM2},
                    {"HDATE", 0}, {"MEMO1", Left(udtM.strMEMO1_TAG, 40)}, {"MEMO2", Left(udtM.strMEMO2_TAG, 40)}}
                fncInsert("TAGTR", dicTag)
            End If
        End Sub

        ' ---- helpers ----

        Private Function fncKaisya() As Integer
            Return If(mintKaisya <> 0, mintKaisya, mudtKey.intKAISYA)
        End Function

        ''' <summary>The store products are kept under: 0 under the store lock (その他名称 999/40 = 1).</summary>
        Private Function fncSyohnTenpo() As Integer
            Dim dtb = fncTable("SELECT VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = 999 AND SUB = 40",
                               New Dictionary(Of String, Object) From {{"KAISYA", fncKaisya()}})
            Return If(dtb.Rows.Count > 0 AndAlso CDec(dtb.Rows(0)(0)) = 1D, 0, mudtKey.intTENPO)
        End Function

        ''' <summary>The key columns of udtKey as parameters (company from mintKaisya when the key has none).</summary>
        Private Function fncKey(udtKey As Data_Key) As Dictionary(Of String, Object)
            Dim dic = fncPrm(udtKey, C_KEY)
            If udtKey.intKAISYA = 0 Then dic("KAISYA") = fncKaisya()
            Return dic
        End Function

        Private Function fncAudit(dic As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
            dic("SYSDATE") = mintDate
            dic("SYSTIME") = mintTime
            dic("TNMTNO") = mintTNMTNO
            dic("PGMID") = mstrPGMID
            Return dic
        End Function

        ''' <summary>Column of a field: the type prefix dropped (intKOSU -> KOSU), the SQL-visible names for colour/size.</summary>
        Private Shared Function fncCol(strField As String) As String
            Dim s As String = Regex.Replace(strField, "^m?(int|dec|lng|str)", "").ToUpperInvariant()
            Return If(s = "COLONAME", "COLOR", If(s = "SIZENAME", "SSIZE", s))
        End Function

        ''' <summary>The fields of objUdt whose columns are in strCols, added to dic as parameters.</summary>
        Private Shared Function fncPrm(objUdt As Object, strCols As String, Optional dic As Dictionary(Of String, Object) = Nothing) As Dictionary(Of String, Object)
            If dic Is Nothing Then dic = New Dictionary(Of String, Object)
            Dim lstCols = strCols.Split(","c)
            For Each f As FieldInfo In objUdt.GetType().GetFields()
                Dim strCol = fncCol(f.Name)
                If Array.IndexOf(lstCols, strCol) >= 0 Then dic(strCol) = f.GetValue(objUdt)
            Next
            Return dic
        End Function

        ''' <summary>A structure filled from the row's columns of the same name (NULL text as "").</summary>
        Private Shared Function fncToUdt(Of T)(dr As DataRow) As T
            ' a ValueType variable, not Object: VB copies boxed structures held in Object variables
            Dim obj As ValueType = DirectCast(Activator.CreateInstance(GetType(T)), ValueType)
            For Each f As FieldInfo In GetType(T).GetFields()
                Dim strCol = fncCol(f.Name)
                If Not dr.Table.Columns.Contains(strCol) Then Continue For
                Dim v As Object = dr(strCol)
                If IsDBNull(v) Then v = If(f.FieldType Is GetType(String), CObj(""), CObj(0))
                f.SetValue(obj, Convert.ChangeType(v, f.FieldType))
            Next
            Return DirectCast(CObj(obj), T)
        End Function

        Private Sub fncInsert(strTable As String, dic As Dictionary(Of String, Object))
            fncRun("INSERT INTO " & strTable & " (" & String.Join(", ", dic.Keys) & ") VALUES (:" &
                   String.Join(", :", dic.Keys) & ")", dic)
        End Sub

        Private Function fncTable(strSQL As String, dic As Dictionary(Of String, Object)) As DataTable
            Dim dtb As New DataTable
            fncRun(strSQL, dic, dtb)
            Return dtb
        End Function

        ''' <summary>Runs strSQL with the parameters in dic, in the open transaction if any: into dtb (emptied
        ''' first) when given, returning its row count, else the count of rows written.</summary>
        Private Function fncRun(strSQL As String, dic As Dictionary(Of String, Object), Optional dtb As DataTable = Nothing) As Integer
            Using cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Transaction = mtrn
                If dic IsNot Nothing Then
                    For Each kv In dic
                        cmd.Parameters.Add(kv.Key, kv.Value)
                    Next
                End If
                If dtb Is Nothing Then Return cmd.ExecuteNonQuery()
                dtb.Clear()
                Return cmd.Fill(dtb)
            End Using
        End Function

        Private Sub subErr(strWhere As String, ex As Exception)
            If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR(mstrPGMID, strWhere, ex)
        End Sub

    End Class

End Namespace
