-- H0322MH tables and sequences on MariaDB (sql_mode 'ORACLE,STRICT_ALL_TABLES'), standing in for
-- the program's Oracle schema. Loaded by stubs/db/start.sh into a fresh database H0322MH.
-- Plain MariaDB types: yyyymmdd dates / hhmmss times as INT, codes as INT (JAN as BIGINT),
-- amounts and quantities as DECIMAL, names as VARCHAR. Numeric columns NOT NULL DEFAULT 0
-- (the program does CInt(dr(i)) on several of them, which throws on DBNull); text columns
-- nullable so a stand-in can keep Oracle's ''-is-NULL behaviour.

-- ---------------------------------------------------------------- masters
CREATE TABLE SYSTM (                      -- system master, clsSYSTM.mudtSYSTM(0)
  KAISYA    INT           NOT NULL,       -- key mintKAISYA          modH0322MH.vb
  NM        VARCHAR(40)   NULL,           -- mstrNM (company name)   modH0322MH.vb
  SIRLOCK   INT           NOT NULL DEFAULT 0, -- yyyymmdd or 0        modH0322MH.vb
  HASU      INT           NOT NULL DEFAULT 0, -- rounding mode        modH0322MH.vb
  SIDENGYO  INT           NOT NULL DEFAULT 0, -- max slip lines, 0=100 modH0322MH.vb
  PRIMARY KEY (KAISYA)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE SNAME (                      -- other-names master, clsSNAME
  KAISYA    INT           NOT NULL,       -- mintKAISYA / mintKaisya
  MAIN      INT           NOT NULL,       -- mintMAIN / mintMain (999 = settings, 3 season, 6 size, 8 colour, 98 CM)
  SUB       BIGINT        NOT NULL,       -- mlngSUB / mlngSub (Long in the class)
  NM        VARCHAR(40)   NULL,           -- mstrSname_Name          modH0322MH.vb; lists gdtb季節/Color/SIZE/CM
  VALUE1    DECIMAL(15,3) NOT NULL DEFAULT 0, -- mdecVALUE1          modH0322MH.vb
  VALUE2    DECIMAL(15,3) NOT NULL DEFAULT 0, -- mdecVALUE2          modH0322MH.vb
  PRIMARY KEY (KAISYA, MAIN, SUB)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE TANTO (                      -- staff master, clsTANTO
  KAISYA    INT           NOT NULL,       -- mintKAISYA              frmH0322MH.FunctionKeys.vb; SQL E.KAISYA
  CD        INT           NOT NULL,       -- mlngCD (staff code, UI max 99999) frmH0322MH.FunctionKeys.vb; SQL E.CD
  NM        VARCHAR(40)   NULL,           -- mstrTANTO_Name          frmH0322MH.FunctionKeys.vb; SQL E.NM
  PASSWORD  INT           NOT NULL DEFAULT 0, -- mintPassWord, 0 = none frmH0322MH.FunctionKeys.vb
  LEVEL     INT           NOT NULL DEFAULT 0, -- mintLevel             frmH0322MH.FunctionKeys.vb
  PRIMARY KEY (KAISYA, CD)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE TENPO (                      -- store master, clsTENPO / gdtbTENPO
  KAISYA    INT           NOT NULL,       -- SQL C.KAISYA            modH0322MH.vb
  CD        INT           NOT NULL,       -- SQL C.CD; gdtbTENPO("CD") frmH0322MH.HeaderLookups.vb
  NM        VARCHAR(40)   NULL,           -- SQL C.NM; gdtbTENPO("NM") frmH0322MH.HeaderLookups.vb
  PRIMARY KEY (KAISYA, CD)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE SIIRE (                      -- supplier master, clsSIIRE.mudtSIIRE(0)
  KAISYA    INT           NOT NULL,       -- mintKAISYA              frmH0322MH.ScreenSetupAndHeaderChecks.vb
  CD        INT           NOT NULL,       -- mintCD (UI max 999999)  frmH0322MH.ScreenSetupAndHeaderChecks.vb
  NM        VARCHAR(40)   NULL,           -- mstrNM                  frmH0322MH.ScreenSetupAndHeaderChecks.vb; SQL D.NM
  SOUGAKU   INT           NOT NULL DEFAULT 0, -- 1 = tax-inclusive     frmH0322MH.ScreenSetupAndHeaderChecks.vb
  TAXKUBN   INT           NOT NULL DEFAULT 0, -- purchase tax class    frmH0322MH.ScreenSetupAndHeaderChecks.vb
  TAXCOMP   INT           NOT NULL DEFAULT 0, -- tax calc method       frmH0322MH.ScreenSetupAndHeaderChecks.vb
  HAKUBN    INT           NOT NULL DEFAULT 0, -- order class           frmH0322MH.ScreenSetupAndHeaderChecks.vb
  HAHOU     INT           NOT NULL DEFAULT 0, -- order method          frmH0322MH.ScreenSetupAndHeaderChecks.vb
  DKEI_COMP INT           NOT NULL DEFAULT 0, -- cost rounding 0/1/2   frmH0322MH.ScreenSetupAndHeaderChecks.vb
  UKEI_COMP INT           NOT NULL DEFAULT 0, -- retail rounding 0/1/2 frmH0322MH.ScreenSetupAndHeaderChecks.vb
  PRIMARY KEY (KAISYA, CD)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE BUMON (                      -- department master, clsBUMON.mudtBUMON(0)
  KAISYA    INT           NOT NULL,       -- mintKAISYA              frmH0322MH.GridCellChecks.vb
  CD        INT           NOT NULL,       -- mintCD (UI max 9999)    frmH0322MH.GridCellChecks.vb
  NM        VARCHAR(40)   NULL,           -- mstrNM                  frmH0322MH.GridCellChecks.vb; SQL F.NM
  SIRTAX    INT           NOT NULL DEFAULT 0, -- 0/1/2 valid           frmH0322MH.GridCellChecks.vb frmH0322MH.ProductEntryAndSlipLoad.vb
  IKUBN     INT           NOT NULL DEFAULT 0, -- consignment 0/1       frmH0322MH.GridCellChecks.vb
  BUDUMIP   DECIMAL(7,2)  NOT NULL DEFAULT 0, -- rebate %              frmH0322MH.GridCellChecks.vb
  BUDUMIKIN DECIMAL(15,2) NOT NULL DEFAULT 0, -- rebate amount         frmH0322MH.GridCellChecks.vb
  PRIMARY KEY (KAISYA, CD)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE MAKER (                      -- maker master, only as gdtbMAKER (CD, NM)
  KAISYA    INT           NOT NULL,
  CD        INT           NOT NULL,       -- frmH0322MH.GridCellChecks.vb (code check), frmH0322MH.TotalsAndSlipData.vb
  NM        VARCHAR(40)   NULL,           -- strHINKUBNNM, cut to 20 bytes
  PRIMARY KEY (KAISYA, CD)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE SYOHN (                      -- product master, clsSYOHN + own SQL in modH0322MH / frmH0322MH.ProductEntryAndSlipLoad
  KAISYA    INT           NOT NULL,       -- SQL; mintKAISYA
  TENPO     INT           NOT NULL,       -- SQL; mintTENPO (0 when store lock SNAME 999/40 = 1)
  CD        BIGINT        NOT NULL,       -- SQL; mlngCD (JAN, up to 13 digits)
  NM        VARCHAR(40)   NULL,           -- SQL frmH0322MH.ProductEntryAndSlipLoad.vb; mstrNM
  MAKER     INT           NOT NULL DEFAULT 0, -- SQL modH0322MH.vb; mintMAKER
  HINBAN    VARCHAR(15)   NULL,           -- SQL :HINBAN / literal; mstrHINBAN
  BUMON     INT           NOT NULL DEFAULT 0, -- SQL; mintBUMON
  SIIRE     INT           NOT NULL DEFAULT 0, -- SQL frmH0322MH.ProductEntryAndSlipLoad.vb; mintSIIRE
  COLOR     VARCHAR(20)   NULL,           -- SQL :COLOR / IS NULL; mstrCOLOR
  SSIZE     VARCHAR(20)   NULL,           -- SQL :SSIZE / IS NULL; mstrSSIZE
  COLONO    INT           NOT NULL DEFAULT 0, -- SQL modH0322MH.vb; mintCOLONO
  SIZENO    INT           NOT NULL DEFAULT 0, -- SQL modH0322MH.vb; mintSIZENO
  KISETU    INT           NOT NULL DEFAULT 0, -- mintKISETU
  SETKUB    INT           NOT NULL DEFAULT 0, -- mintSETKUB (1 = set product)
  ITAK      INT           NOT NULL DEFAULT 0, -- mintITAK (consignment 0/1)
  SIRTAX    INT           NOT NULL DEFAULT 0, -- SQL; mintSIRTAX (0/1/2, 9 = take from BUMON)
  DKIN      DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL; mdecDKIN
  DKINS     DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL; mdecDKINS
  UKIN      DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL; mdecUKIN
  UKINS     DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL; mdecUKINS
  SDKIN     DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecSDKIN
  SDKINS    DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecSDKINS
  TEIKA     DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL; mdecTEIKA
  BUDUMI_P    DECIMAL(7,2)  NOT NULL DEFAULT 0, -- mdecBUDUMI_P
  BUDUMI_PKIN DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecBUDUMI_PKIN
  BUDUMI_KIN  DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecBUDUMI_KIN
  BUDUMI_FLG  INT           NOT NULL DEFAULT 0, -- mintBUDUMI_FLG
  KIKAKCD1  INT           NOT NULL DEFAULT 0, -- mintKIKAKCD1..6
  KIKAKCD2  INT           NOT NULL DEFAULT 0,
  KIKAKCD3  INT           NOT NULL DEFAULT 0,
  KIKAKCD4  INT           NOT NULL DEFAULT 0,
  KIKAKCD5  INT           NOT NULL DEFAULT 0,
  KIKAKCD6  INT           NOT NULL DEFAULT 0,
  HINKUBN1  INT           NOT NULL DEFAULT 0, -- mintHINKUBN1
  HINKUBN2  INT           NOT NULL DEFAULT 0, -- mintHINKUBN2
  GENKA     INT           NOT NULL DEFAULT 0, -- mintGENKA
  PRES      INT           NOT NULL DEFAULT 0, -- mintPRES
  SSDATE    INT           NOT NULL DEFAULT 0, -- SQL select/update (first arrival yyyymmdd)
  ESDATE    INT           NOT NULL DEFAULT 0, -- SQL select/update (last arrival yyyymmdd)
  HKOSU     DECIMAL(11,2) NOT NULL DEFAULT 0, -- SQL select/update
  SETDATE   INT           NOT NULL DEFAULT 0, -- SQL ORDER BY SETDATE DESC frmH0322MH.ProductEntryAndSlipLoad.vb
  HENDATE   INT           NOT NULL DEFAULT 0, -- SQL update
  KOSDATE   INT           NOT NULL DEFAULT 0, -- SQL update
  KOSTIME   INT           NOT NULL DEFAULT 0, -- SQL update (hhmmss)
  TNMTNO    INT           NOT NULL DEFAULT 0, -- SQL update (terminal)
  PGMID     VARCHAR(10)   NULL,           -- SQL update ('H0322MH')
  DELDATE   INT           NOT NULL DEFAULT 0, -- SQL DELDATE = 0; mintDELDATE
  PRIMARY KEY (KAISYA, TENPO, CD),
  KEY SYOHN_HINBAN (KAISYA, TENPO, MAKER, HINBAN)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE SETMF (                      -- set (bundle) master, clsSETMF
  KAISYA    INT           NOT NULL,       -- mintKaisya              modH0322MH.vb
  TENPO     INT           NOT NULL,       -- mintTenpo (0 under store lock) modH0322MH.vb
  CD        BIGINT        NOT NULL,       -- mlngCd = set product JAN modH0322MH.vb
  GYO       INT           NOT NULL,       -- mudtSETMF(i).mintGYO    modH0322MH.vb
  JAN       BIGINT        NOT NULL DEFAULT 0, -- component JAN mlngJAN  modH0322MH.vb
  KOSU      DECIMAL(11,2) NOT NULL DEFAULT 0, -- per set mdecKOSU       modH0322MH.vb
  DKIN      DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecDKIN               modH0322MH.vb
  DKINS     DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecDKINS              modH0322MH.vb
  UKIN      DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecUKIN               modH0322MH.vb
  UKINS     DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecUKINS              modH0322MH.vb
  PRIMARY KEY (KAISYA, TENPO, CD, GYO)
) DEFAULT CHARSET=utf8mb4;

-- TAXMF: consumption-tax rates, read by the tax helpers fncGet税込額/税抜額(amount, rounding,
-- department, date): the rate in force on a date is the row with the latest SDATE <= that date.
-- HINBAN: article numbers, written with a new product when Data_M.intHINBAN_Flag = 2.
CREATE TABLE TAXMF (
  KAISYA    INT           NOT NULL,
  SDATE     INT           NOT NULL,       -- rate in force from yyyymmdd (date argument of fncGet税込額)
  TAXRITU   DECIMAL(5,2)  NOT NULL DEFAULT 0, -- percent, e.g. 10.00
  PRIMARY KEY (KAISYA, SDATE)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE HINBAN (
  KAISYA    INT           NOT NULL,
  MAKER     INT           NOT NULL,
  HINBAN    VARCHAR(15)   NOT NULL,
  PRIMARY KEY (KAISYA, MAKER, HINBAN)
) DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- purchase slips (clsSITZ)
CREATE TABLE SITZT (                      -- slip header/total, clsSITZ.Data_T + Data_Key
  KAISYA    INT           NOT NULL,       -- Data_Key.intKAISYA; SQL G.KAISYA
  S_DATE    INT           NOT NULL,       -- intS_DATE (processing date yyyymmdd); SQL
  TENPO     INT           NOT NULL,       -- intTENPO; SQL
  KUBN      INT           NOT NULL,       -- intKUBN 1,2,11,12; SQL
  SIIRE     INT           NOT NULL,       -- intSIIRE; SQL
  SEQ       INT           NOT NULL,       -- intSEQ; SQL
  DDATE     INT           NOT NULL,       -- intDDATE (slip date yyyymmdd); SQL
  DENP      INT           NOT NULL,       -- intDENP (slip no., up to 8 digits); SQL
  CYOUAI    INT           NOT NULL DEFAULT 0, -- Data_Key.intCYOUAI     frmH0322MH.TotalsAndSlipData.vb
  GYO       INT           NOT NULL DEFAULT 0, -- Data_T.intGYO          modH0322MH.vb
  TANTO     INT           NOT NULL DEFAULT 0, -- lngTANTO               frmH0322MH.TotalsAndSlipData.vb
  TKOSU     DECIMAL(11,2) NOT NULL DEFAULT 0, -- SQL G.TKOSU; decTKOSU
  TDKEI     DECIMAL(15,2) NOT NULL DEFAULT 0,
  TDKEIS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TDKEIN    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TUKEI     DECIMAL(15,2) NOT NULL DEFAULT 0,
  TUKEIS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TUKEIN    DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL G.TUKEIN
  TSDKEI    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TSDKEIS   DECIMAL(15,2) NOT NULL DEFAULT 0,
  TSDKEIN   DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL G.TSDKEIN
  TSKKEI    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TSKKEIS   DECIMAL(15,2) NOT NULL DEFAULT 0,
  TSKKEIN   DECIMAL(15,2) NOT NULL DEFAULT 0,
  TKKEI     DECIMAL(15,2) NOT NULL DEFAULT 0,
  TKKEIS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TKKEIN    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TPKEIN    DECIMAL(15,2) NOT NULL DEFAULT 0,
  SZEI_TAISYO_D  DECIMAL(15,2) NOT NULL DEFAULT 0,
  SZEI_TAISYO_U  DECIMAL(15,2) NOT NULL DEFAULT 0,
  SZEI_TAISYO_SD DECIMAL(15,2) NOT NULL DEFAULT 0,
  SZEI_TAISYO_K  DECIMAL(15,2) NOT NULL DEFAULT 0,
  SZEI_TAISYO_SK DECIMAL(15,2) NOT NULL DEFAULT 0,
  UZEI_TAISYO_D  DECIMAL(15,2) NOT NULL DEFAULT 0,
  UZEI_TAISYO_U  DECIMAL(15,2) NOT NULL DEFAULT 0,
  HZEI_TAISYO_D  DECIMAL(15,2) NOT NULL DEFAULT 0,
  HZEI_TAISYO_U  DECIMAL(15,2) NOT NULL DEFAULT 0,
  NEBIKI    DECIMAL(15,2) NOT NULL DEFAULT 0,
  SORYO     DECIMAL(15,2) NOT NULL DEFAULT 0,
  TAXKIN    DECIMAL(15,2) NOT NULL DEFAULT 0,
  TAXKKIN   DECIMAL(15,2) NOT NULL DEFAULT 0,
  TAXSKKIN  DECIMAL(15,2) NOT NULL DEFAULT 0,
  ITAK      INT           NOT NULL DEFAULT 0,
  SKEI      DECIMAL(15,2) NOT NULL DEFAULT 0,
  TEGATA    BIGINT        NOT NULL DEFAULT 0, -- lngTEGATA
  TEDATE    INT           NOT NULL DEFAULT 0,
  TESURYO   DECIMAL(15,2) NOT NULL DEFAULT 0,
  ZAN       BIGINT        NOT NULL DEFAULT 0, -- lngZAN
  MEMO      VARCHAR(50)   NULL,           -- SQL G.MEMO; strMEMO (txtBiko MaxLength 50)
  DENPR     INT           NOT NULL DEFAULT 0, -- SQL G.DENPR = 1; intDENPR; FncSITZ_Update_DENPR
  TNMTNO    INT           NOT NULL DEFAULT 0, -- SQL G.TNMTNO; mintTNMTNO frmH0322MH.FunctionKeys.vb
  PGMID     VARCHAR(10)   NULL,           -- mstrPGMID                frmH0322MH.FunctionKeys.vb
  SETDATE   INT           NOT NULL DEFAULT 0, -- audit (stand-in)
  HENDATE   INT           NOT NULL DEFAULT 0, -- audit (stand-in)
  KOSDATE   INT           NOT NULL DEFAULT 0, -- audit (stand-in)
  KOSTIME   INT           NOT NULL DEFAULT 0, -- audit (stand-in)
  DELDATE   INT           NOT NULL DEFAULT 0, -- SQL G.DELDATE = 0
  PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, SIIRE, SEQ, DDATE, DENP),
  KEY SITZT_PRINT (KAISYA, TENPO, DENPR, DELDATE, TNMTNO),
  KEY SITZT_DENP  (KAISYA, KUBN, DENP)
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE SITZM (                      -- slip lines, clsSITZ.Data_M (mudtM and set components mudtMB)
  KAISYA    INT           NOT NULL,       -- SQL A.KAISYA
  S_DATE    INT           NOT NULL,       -- SQL A.S_DATE
  TENPO     INT           NOT NULL,       -- SQL A.TENPO
  KUBN      INT           NOT NULL,       -- SQL A.KUBN
  SIIRE     INT           NOT NULL,       -- SQL A.SIIRE
  SEQ       INT           NOT NULL,       -- SQL A.SEQ
  DDATE     INT           NOT NULL,       -- SQL A.DDATE
  DENP      INT           NOT NULL,       -- SQL A.DENP
  GYO       INT           NOT NULL,       -- SQL A.GYO; intGYO
  BGYO      INT           NOT NULL DEFAULT 0, -- SQL A.BGYO = 0; intBGYO (set component row)
  MKUBN     INT           NOT NULL DEFAULT 0, -- intMKUBN (= SYOHN.SETKUB)
  TANTO     INT           NOT NULL DEFAULT 0, -- SQL A.TANTO; lngTANTO
  MAKER     INT           NOT NULL DEFAULT 0,
  BUMON     INT           NOT NULL DEFAULT 0, -- SQL A.BUMON
  JAN       BIGINT        NOT NULL DEFAULT 0, -- SQL A.JAN; lngJAN
  NAME      VARCHAR(30)   NULL,           -- strNAME (cut to 30 bytes)
  HINKUBNNM VARCHAR(20)   NULL,           -- strHINKUBNNM (maker name, 20 bytes)
  KISETUNM  VARCHAR(40)   NULL,           -- strKISETUNM
  BUMONNM   VARCHAR(40)   NULL,           -- strBUMONNM
  HINBAN    VARCHAR(15)   NULL,           -- SQL A.HINBAN
  COLOR     VARCHAR(20)   NULL,           -- SQL A.COLOR; strCOLONAME (<= 20: gdtbPrint.COLOR_NM MaxLength 20)
  SSIZE     VARCHAR(20)   NULL,           -- SQL A.SSIZE; strSIZENAME (<= 20: gdtbPrint.SIZE_NM MaxLength 20)
  COLONO    INT           NOT NULL DEFAULT 0, -- SQL A.COLONO
  SIZENO    INT           NOT NULL DEFAULT 0, -- SQL A.SIZENO
  SIZEPAT   INT           NOT NULL DEFAULT 0,
  KISETU    INT           NOT NULL DEFAULT 0,
  KIKAKCD1  INT           NOT NULL DEFAULT 0,
  KIKAKCD2  INT           NOT NULL DEFAULT 0,
  KIKAKCD3  INT           NOT NULL DEFAULT 0,
  KIKAKCD4  INT           NOT NULL DEFAULT 0,
  KIKAKCD5  INT           NOT NULL DEFAULT 0,
  KIKAKCD6  INT           NOT NULL DEFAULT 0,
  HINKUBN1  INT           NOT NULL DEFAULT 0,
  HINKUBN2  INT           NOT NULL DEFAULT 0,
  TOKUBAI   INT           NOT NULL DEFAULT 0,
  ZKOSIN    INT           NOT NULL DEFAULT 0,
  HAHOU     INT           NOT NULL DEFAULT 0,
  ITAK      INT           NOT NULL DEFAULT 0,
  TAXKUBN   INT           NOT NULL DEFAULT 0,
  SIRTAX    INT           NOT NULL DEFAULT 0,
  GENKA     INT           NOT NULL DEFAULT 0,
  PRES      INT           NOT NULL DEFAULT 0,
  MGYO      INT           NOT NULL DEFAULT 0, -- intMGyo
  KOSU      DECIMAL(11,2) NOT NULL DEFAULT 0, -- SQL A.KOSU
  TEIKA     DECIMAL(15,2) NOT NULL DEFAULT 0,
  DKIN      DECIMAL(15,2) NOT NULL DEFAULT 0,
  DKINS     DECIMAL(15,2) NOT NULL DEFAULT 0,
  DKINN     DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKIN      DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKINS     DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKINN     DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL A.UKINN
  DKEI      DECIMAL(15,2) NOT NULL DEFAULT 0,
  DKEIS     DECIMAL(15,2) NOT NULL DEFAULT 0,
  DKEIN     DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKEI      DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKEIS     DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKEIN     DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL A.UKEIN
  SDKIN     DECIMAL(15,2) NOT NULL DEFAULT 0,
  SDKINS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  SDKINN    DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL A.SDKINN
  SDKEI     DECIMAL(15,2) NOT NULL DEFAULT 0,
  SDKEIS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  SDKEIN    DECIMAL(15,2) NOT NULL DEFAULT 0, -- SQL A.SDKEIN
  KKEI      DECIMAL(15,2) NOT NULL DEFAULT 0,
  KKEIS     DECIMAL(15,2) NOT NULL DEFAULT 0,
  KKEIN     DECIMAL(15,2) NOT NULL DEFAULT 0,
  SKKEI     DECIMAL(15,2) NOT NULL DEFAULT 0,
  SKKEIS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  SKKEIN    DECIMAL(15,2) NOT NULL DEFAULT 0,
  PKEIN     DECIMAL(15,2) NOT NULL DEFAULT 0,
  BUDUMI_P    DECIMAL(7,2)  NOT NULL DEFAULT 0,
  BUDUMI_PKIN DECIMAL(15,2) NOT NULL DEFAULT 0,
  BUDUMI_KIN  DECIMAL(15,2) NOT NULL DEFAULT 0,
  BUDUMI_PKEI DECIMAL(15,2) NOT NULL DEFAULT 0,
  BUDUMI_KEI  DECIMAL(15,2) NOT NULL DEFAULT 0,
  BUDUMI_FLG  INT           NOT NULL DEFAULT 0,
  NDATE     INT           NOT NULL DEFAULT 0, -- intNDATE (delivery date)
  NDATE1    INT           NOT NULL DEFAULT 0,
  HSDATE    INT           NOT NULL DEFAULT 0, -- link to order slip: intHSDate
  HTENPO    INT           NOT NULL DEFAULT 0, -- intHTenpo
  HSIIRE    INT           NOT NULL DEFAULT 0, -- intHSiire
  HDENP     INT           NOT NULL DEFAULT 0, -- intHDenp
  HGYO      INT           NOT NULL DEFAULT 0, -- intHGyo
  SIENDDATE INT           NOT NULL DEFAULT 0, -- intSIENDDATE
  PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, SIIRE, SEQ, DDATE, DENP, GYO, BGYO)
) DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- order slips (clsHACY)
CREATE TABLE HACYM (                      -- order lines, clsHACY.mudtM(i) with mudtKey
  KAISYA    INT           NOT NULL,       -- mudtKey.intKAISYA       frmH0322MH.OrderSlipLoad.vb
  S_DATE    INT           NOT NULL,       -- intS_DATE (order date)  frmH0322MH.OrderSlipLoad.vb
  TENPO     INT           NOT NULL,       -- intTENPO                frmH0322MH.OrderSlipLoad.vb
  KUBN      INT           NOT NULL,       -- intKUBN (always 1 here) frmH0322MH.OrderSlipLoad.vb
  SIIRE     INT           NOT NULL,       -- intSIIRE                frmH0322MH.OrderSlipLoad.vb
  DENP      INT           NOT NULL,       -- intDENP                 frmH0322MH.OrderSlipLoad.vb
  GYO       INT           NOT NULL,       -- mudtM(i).intGYO         frmH0322MH.OrderSlipLoad.vb
  MGYO      INT           NOT NULL DEFAULT 0, -- intMGYO             frmH0322MH.OrderSlipLoad.vb
  TANTO     INT           NOT NULL DEFAULT 0, -- lngTANTO            frmH0322MH.OrderSlipLoad.vb
  MAKER     INT           NOT NULL DEFAULT 0,
  BUMON     INT           NOT NULL DEFAULT 0,
  JAN       BIGINT        NOT NULL DEFAULT 0, -- frmH0322MH.TotalsAndSlipData.vb (must equal the slip line's JAN)
  TOKUBAI   INT           NOT NULL DEFAULT 0,
  HAHOU     INT           NOT NULL DEFAULT 0,
  ITAK      INT           NOT NULL DEFAULT 0, -- mudtM(1).intITAK    frmH0322MH.OrderSlipLoad.vb
  TAXKUBN   INT           NOT NULL DEFAULT 0,
  KOSU      DECIMAL(11,2) NOT NULL DEFAULT 0, -- ordered               frmH0322MH.OrderSlipLoad.vb
  SDKIN     DECIMAL(15,2) NOT NULL DEFAULT 0,
  SDKINS    DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKIN      DECIMAL(15,2) NOT NULL DEFAULT 0,
  UKINS     DECIMAL(15,2) NOT NULL DEFAULT 0,
  HINBAN    VARCHAR(15)   NULL,
  COLOR     VARCHAR(20)   NULL,           -- strCOLONAME
  SSIZE     VARCHAR(20)   NULL,           -- strSIZENAME
  COLONO    INT           NOT NULL DEFAULT 0,
  SIZENO    INT           NOT NULL DEFAULT 0,
  SIZEPAT   INT           NOT NULL DEFAULT 0,
  KISETU    INT           NOT NULL DEFAULT 0,
  NDATE     INT           NOT NULL DEFAULT 0,
  NDATE1    INT           NOT NULL DEFAULT 0,
  GENKA     INT           NOT NULL DEFAULT 0,
  PRES      INT           NOT NULL DEFAULT 0,
  LABELNO   INT           NOT NULL DEFAULT 0,
  MEMO1     VARCHAR(50)   NULL,           -- line 1's MEMO1 becomes the slip remark frmH0322MH.OrderSlipLoad.vb
  MEMO2     VARCHAR(50)   NULL,
  SIDATE    INT           NOT NULL DEFAULT 0, -- received: Data_M.intHSIDate    -> written back by clsSITZ
  SIKOSU    DECIMAL(11,2) NOT NULL DEFAULT 0, -- received qty: intHSIKosu
  SIDENP    INT           NOT NULL DEFAULT 0, -- receiving slip no.: intHSIDenp
  SIENDDATE INT           NOT NULL DEFAULT 0, -- fully received date: intHSIENDDate (line greyed if > 0)
  DELDATE   INT           NOT NULL DEFAULT 0, -- audit (stand-in)
  PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DENP, GYO),
  KEY HACYM_DENP (KAISYA, KUBN, DENP)
) DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- tags (clsTAGTR)
CREATE TABLE TAGTR (
  KAISYA    INT           NOT NULL,       -- mintKAISYA              frmH0322MH.LineCalcAndDisplay.vb
  S_DATE    INT           NOT NULL,       -- mintS_DATE
  TENPO     INT           NOT NULL,       -- mintTENPO
  DENPNO    INT           NOT NULL,       -- 33 = order slip, 36 = receiving slip
  KUBN      INT           NOT NULL,       -- always 1 here
  SIIRE     INT           NOT NULL,
  DENP      INT           NOT NULL,
  SEQ       INT           NOT NULL,       -- order slips: = DENP
  GYO       INT           NOT NULL,
  MGYO      INT           NOT NULL DEFAULT 0,
  LABELNO   INT           NOT NULL DEFAULT 0, -- mudtTAGTR(0).mintLABELNO frmH0322MH.LineCalcAndDisplay.vb
  KOSU      DECIMAL(11,2) NOT NULL DEFAULT 0, -- mdecKOSU                 frmH0322MH.LineCalcAndDisplay.vb
  TEIKA     DECIMAL(15,2) NOT NULL DEFAULT 0, -- mdecTEIKA                frmH0322MH.LineCalcAndDisplay.vb
  CM1       INT           NOT NULL DEFAULT 0, -- mintCM1 (SNAME 98 code) frmH0322MH.LineCalcAndDisplay.vb
  CM2       INT           NOT NULL DEFAULT 0, -- mintCM2                  frmH0322MH.LineCalcAndDisplay.vb
  HDATE     INT           NOT NULL DEFAULT 0, -- mintHDATE (issued date)  frmH0322MH.LineCalcAndDisplay.vb
  MEMO1     VARCHAR(40)   NULL,           -- mstrMEMO1                frmH0322MH.LineCalcAndDisplay.vb
  MEMO2     VARCHAR(40)   NULL,           -- mstrMEMO2                frmH0322MH.LineCalcAndDisplay.vb
  PRIMARY KEY (KAISYA, S_DATE, TENPO, DENPNO, KUBN, SIIRE, DENP, SEQ, GYO, MGYO)
) DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- sequences
-- LABELSEQ_999: drawn by clsCommDB.pfcGetLabelSEQ_999 (modH0322MH.vb), reset by the program
-- itself with exactly this statement (modH0322MH.vb).
CREATE SEQUENCE LABELSEQ_999 MINVALUE 1 MAXVALUE 99999 CYCLE;
-- Slip-number sequence behind clsCommDB.pfcGetSirtzSEQ_999 / mintSirtzSEQ_999
-- (frmH0322MH.ScreenSetupAndHeaderChecks.vb); name inferred from the member name, not visible in the source.
CREATE SEQUENCE SIRTZSEQ_999 MINVALUE 1 MAXVALUE 99999999 CYCLE;
