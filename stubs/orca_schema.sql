-- Stand-in for the ORCA database: only the tables and columns that frmMain's search reads.
-- Dates are 8-digit text (YYYYMMDD); points and money are integers.
CREATE TABLE tbl_ptnum (hospnum integer, ptid integer, ptnum text);
CREATE TABLE tbl_ptinf (hospnum integer, ptid integer, kananame text, name text, sex text, birthday text);
CREATE TABLE tbl_pthkninf (hospnum integer, ptid integer, hknid integer, hknjanum text);
CREATE TABLE tbl_hkncombi (hospnum integer, ptid integer, hkncombinum integer, hknid integer,
    syu_tanseidoname text, koh1_tanseidoname text);
CREATE TABLE tbl_syunou_main (hospnum integer, ptid integer, denpnum integer, nyugaikbn text,
    denpjtikbn text, createkbn text, skystymd text, skyedymd text, hkncombinum text,
    total_hknten integer DEFAULT 0, hkntekmoney integer DEFAULT 0, skymoney_life_kei integer DEFAULT 0,
    jihi_total integer DEFAULT 0, jihi_total_tax integer DEFAULT 0, skymoney_tax_sai integer DEFAULT 0,
    skymoney integer DEFAULT 0, ssu_hknten integer DEFAULT 0, sdo_hknten integer DEFAULT 0,
    tyk_hknten integer DEFAULT 0, csy_hknten integer DEFAULT 0, syc_hknten integer DEFAULT 0,
    sjt_hknten integer DEFAULT 0, kns_hknten integer DEFAULT 0, gzu_hknten integer DEFAULT 0,
    etc_hknten integer DEFAULT 0, nyn_hknten integer DEFAULT 0,
    jihi_1 integer DEFAULT 0, jihi_2 integer DEFAULT 0, jihi_3 integer DEFAULT 0, jihi_4 integer DEFAULT 0,
    jihi_5 integer DEFAULT 0, jihi_6 integer DEFAULT 0, jihi_7 integer DEFAULT 0, jihi_8 integer DEFAULT 0,
    jihi_9 integer DEFAULT 0, jihi_10 integer DEFAULT 0,
    jihi_1_tax integer DEFAULT 0, jihi_2_tax integer DEFAULT 0, jihi_3_tax integer DEFAULT 0,
    jihi_4_tax integer DEFAULT 0, jihi_5_tax integer DEFAULT 0, jihi_6_tax integer DEFAULT 0,
    jihi_7_tax integer DEFAULT 0, jihi_8_tax integer DEFAULT 0, jihi_9_tax integer DEFAULT 0,
    jihi_10_tax integer DEFAULT 0);
CREATE TABLE tbl_syunou_nyuin (hospnum integer, ptid integer, denpnum integer, nyugaikbn text,
    rmsagaku integer, rmsagaku_tax_sai integer, syuskj_ryoyohi integer, syuskj_ftn integer,
    ryoyohi_life integer);
