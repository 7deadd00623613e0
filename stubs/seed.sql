-- Stand-in for the maker's data store (the real one is not available): sample data for the GRN page.
-- Session user U01 "Store User" of hospital MH01 works in store ST01 (web.config).

INSERT INTO HOSPITAL (MH_Code, MultiHospitalName, TaxIncludedInStockValue, CentralStore, AmountDecimal, TotalDecimal, ItemDecimal, GrnQtyDecimal) VALUES
    ('MH01', 'Main Hospital', 'N', 1, 2, 2, 2, 0),
    ('MH02', 'City Branch Hospital', 'N', 0, 2, 2, 2, 0);

INSERT INTO PSTPARAM (ST_CODE, ST_MHCODE, PSC_DESC, PSC_PURAPPROVALFORPOST, PSN_GRN_NETROUND, PSC_POAPPROVAL,
        PSN_CESSPER, PSC_GST, PSC_EXPBATCH, PSC_BARCODEPRINT, PSC_BARCODEQTY, PSN_ITEMEXPIRY, PSN_EXPIRYGRACE,
        PSC_ITEMLISTING, PSC_POVALIDATION, PSC_ACTIVEITEM, PSN_QUANTITYROUND, PSC_ISSUEBYLOGINUSER, PSC_STOCKAFTERAPPROVAL) VALUES
    ('ST01', 'MH01', 'Central Pharmacy Store', 'N', 2, 'Y', 0, 'Y', 'Y', 'Y', 'N', 6, 30, 'N', 'Y', 'Y', 0, 'Y', 'N'),
    ('ST02', 'MH01', 'Ward Pharmacy Store',    'Y', 0, 'Y', 0, 'Y', 'N', 'N', 'N', 3, 15, 'N', 'Y', 'Y', 0, 'N', 'Y'),
    ('ST03', 'MH02', 'Branch Pharmacy Store',  'N', 2, 'N', 0, 'Y', 'Y', 'N', 'N', 6, 30, 'N', 'N', 'Y', 0, 'N', 'N');

INSERT INTO OUTLETS (OU_CODE, OUC_DESC, OUC_MHCODE, OUC_STOCK) VALUES
    ('OU01', 'GENERAL WARD PHARMACY', 'MH01', 'Y'),
    ('OU02', 'ICU COUNTER', 'MH01', 'N'),
    ('OU03', 'CASUALTY COUNTER', 'MH01', 'Y'),
    ('OU04', 'BRANCH OUTPATIENT PHARMACY', 'MH02', 'Y');

INSERT INTO SUPPLIER (SU_CODE, SUC_NAME, SUC_IGST, SUC_GSTIN) VALUES
    ('SU01', 'MEDLINE DISTRIBUTORS', 'N', '32AABCM1234F1Z5'),
    ('SU02', 'APEX PHARMA AGENCIES', 'Y', '29AADCA5678K1Z2'),
    ('SU03', 'LOCAL SURGICALS', 'N', '');

INSERT INTO MANUFACTURER (MF_CODE, MFC_DESC) VALUES
    ('MF01', 'HEALWELL LABORATORIES'),
    ('MF02', 'SUNRISE PHARMACEUTICALS'),
    ('MF03', 'CARELINE SURGICALS');

INSERT INTO TAX (TX_CODE, TXC_DESC, TXC_ALIAS, TXN_PURPER, TXN_SALPER, TXN_MRPPER, TXC_FREEQTYTAX, TXN_CGSTPER, TXN_SGSTPER, TXN_IGSTPER) VALUES
    ('GST0',  'GST EXEMPT', 'G0',  0,  0,  0,  'N', 0,   0,   0),
    ('GST5',  'GST 5%',     'G5',  5,  5,  5,  'N', 2.5, 2.5, 5),
    ('GST12', 'GST 12%',    'G12', 12, 12, 12, 'N', 6,   6,   12),
    ('GST18', 'GST 18%',    'G18', 18, 18, 18, 'Y', 9,   9,   18);

INSERT INTO ITEM (IT_CODE, ITC_DESC, ITC_ALIAS, UNC_ALIAS, MCC_ALIAS, MCC_BATCHRQD, ITN_PACK, ITN_STRIP, ITN_MRP, ITN_ORIGINALMRP,
        ITN_LPRATE, TX_CODE, ITN_CGSTPER, ITN_SGSTPER, MCN_CESSPER, ITC_HSNCODE, ITC_PURTYPE, ITC_FRETYPE, ITC_MRPTYPE,
        ITC_MARGINREQUIRED, ITN_MARGIN, RANGEMARGIN, ITC_MRPLESS_STOCKVAL, ITC_ACTIVE) VALUES
    ('IT001', 'PARACETAMOL 500MG TABLET', 'PCM500', 'TAB', 'TAB', 'Y', 10, 10, 20, 20, 12.5, 'GST12', 50, 50, 0, '30049099', 'P', 'P', 'P', 'N', 0, 0, 'N', 'Y'),
    ('IT002', 'AMOXICILLIN 500MG CAPSULE', 'AMX500', 'CAP', 'CAP', 'Y', 10, 10, 95, 95, 60, 'GST12', 50, 50, 0, '30041010', 'P', 'P', 'P', 'Y', 20, 25, 'N', 'Y'),
    ('IT003', 'ABSORBENT COTTON ROLL 500G', 'COT500', 'ROLL', 'SURG', 'N', 1, 1, 180, 180, 120, 'GST5', 50, 50, 0, '30059010', 'N', 'N', 'N', 'N', 0, 0, 'N', 'Y'),
    ('IT004', 'DISPOSABLE SYRINGE 5ML', 'SYR5', 'NOS', 'SURG', 'N', 1, 1, 8, 8, 4.5, 'GST12', 50, 50, 0, '90183100', 'N', 'N', 'N', 'N', 0, 0, 'Y', 'Y'),
    ('IT005', 'INSULIN GLARGINE 100IU/ML INJECTION', 'INSG100', 'VIAL', 'INJ', 'Y', 1, 1, 750, 750, 600, 'GST5', 50, 50, 0, '30043110', 'N', 'N', 'N', 'N', 0, 0, 'N', 'Y'),
    ('IT006', 'SURGICAL GLOVES 7.5', 'GLV75', 'PAIR', 'SURG', 'N', 1, 1, 35, 35, 22, 'GST12', 50, 50, 0, '40151100', 'N', 'N', 'N', 'N', 0, 0, 'N', 'N');

INSERT INTO CHARGES (CH_CODE, CHC_DESC, CHC_ALIAS, CHC_LEVEL, CHC_TYPE, EXCLUDESTOCKVAL) VALUES
    ('CH01', 'FREIGHT CHARGES', 'FRT', 'C', 'A', 'N'),
    ('CH02', 'LOADING CHARGES', 'LDG', 'C', 'A', 'Y'),
    ('CH03', 'TRADE DISCOUNT', 'TDS', 'C', 'D', 'N'),
    ('CH04', 'HANDLING CHARGES', 'HDL', 'I', 'A', 'N'),
    ('CH05', 'COLD CHAIN CHARGES', 'CLD', 'I', 'A', 'N');

INSERT INTO MENURIGHTS (MH_CODE, US_CODE, MODULE, CMENU_UNIQUEID, CMENU_DESC) VALUES
    ('MH01', 'U01', 'PS', 'ALLOW_CANCEL_GRN', 'Cancel a GRN'),
    ('MH01', 'U01', 'PS', 'ALLOW_MULTIPLE_PO', 'GRN from several purchase orders'),
    ('MH01', 'U01', 'PS', 'ALLOWPOAMOUNTHIGHGRN', 'GRN rate above the PO rate');

-- Financial years April to March, 2019-2020 to 2035-2036.
WITH RECURSIVE yr(y) AS (SELECT 2019 UNION ALL SELECT y + 1 FROM yr WHERE y < 2035)
INSERT INTO FINYEAR (FY_CODE, FY_FROM, FY_TO)
    SELECT y || '-' || (y + 1), printf('%d-04-01 00:00:00', y), printf('%d-03-31 23:59:59', y + 1) FROM yr;

INSERT INTO DOCCOUNTER (ST_CODE, LAST_NO) VALUES ('ST01', 1000), ('ST02', 2000), ('ST03', 3000);

-- Purchase orders: 101 approved, 102 waiting for approval, 103 approved (SU01, ST01); 104 approved, inter-state (SU02).
INSERT INTO POMASTER (POC_SLNO, PO_NO, POD_DATE, SU_CODE, ST_CODE, POC_MFCODE, PO_APPR_USR, POC_GSTSUPPLIER, POC_IGSTBILL, poc_taxonmrp) VALUES
    (101, 'PO/26/0101', '2026-12-01 00:00:00', 'SU01', 'ST01', '', 'U01', 'Y', 'N', 'N'),
    (102, 'PO/26/0102', '2026-12-05 00:00:00', 'SU01', 'ST01', '', '',    'Y', 'N', 'N'),
    (103, 'PO/26/0103', '2026-12-08 00:00:00', 'SU01', 'ST01', '', 'U01', 'Y', 'N', 'N'),
    (104, 'PO/26/0104', '2026-12-09 00:00:00', 'SU02', 'ST01', '', 'U01', 'Y', 'Y', 'N'),
    -- 105, 106 and 108 approved, 107 waiting for approval (SU01): the purchase order tests' own.
    (105, 'PO/26/0105', '2026-12-11 00:00:00', 'SU01', 'ST01', '', 'U01', 'Y', 'N', 'N'),
    (106, 'PO/26/0106', '2026-12-12 00:00:00', 'SU01', 'ST01', '', 'U01', 'Y', 'N', 'N'),
    (107, 'PO/26/0107', '2026-12-13 00:00:00', 'SU01', 'ST01', '', '',    'Y', 'N', 'N'),
    (108, 'PO/26/0108', '2026-12-14 00:00:00', 'SU01', 'ST01', '', 'U01', 'Y', 'N', 'N');

-- Line value = quantity x rate - discount + tax + item-wise charges (POITEMCHARGES).
INSERT INTO PODETAIL (POC_SLNO, IT_CODE, PDN_QTY, PDN_FREE, PDN_RATE, PDN_MRP, PDN_ORIGINALMRP, PDN_DISPER, PDN_DISAMT, PDN_VALUE, POTAX,
        PDN_IGSTAMT, PDN_IGSTPER, PDN_CGSTAMT, PDN_CGSTPER, PDN_SGSTAMT, PDN_SGSTPER) VALUES
    (101, 'IT001', 20, 0, 12.5, 20, 20, 0, 0, 305, 'GST12', 0, 0, 15, 6, 15, 6),
    (101, 'IT003', 10, 0, 120, 180, 180, 0, 0, 1260, 'GST5', 0, 0, 30, 2.5, 30, 2.5),
    (102, 'IT002', 10, 0, 60, 95, 95, 0, 0, 672, 'GST12', 0, 0, 36, 6, 36, 6),
    (103, 'IT004', 200, 0, 4.5, 8, 8, 0, 0, 1008, 'GST12', 0, 0, 54, 6, 54, 6),
    (103, 'IT005', 5, 0, 600, 750, 750, 0, 0, 3190, 'GST5', 0, 0, 75, 2.5, 75, 2.5),
    (104, 'IT002', 5, 0, 60, 95, 95, 0, 0, 336, 'GST12', 36, 12, 0, 0, 0, 0),
    (105, 'IT001', 30, 0, 12, 20, 20, 0, 0, 403.2, 'GST12', 0, 0, 21.6, 6, 21.6, 6),
    (105, 'IT005', 2, 0, 600, 750, 750, 0, 0, 1280, 'GST5', 0, 0, 30, 2.5, 30, 2.5),
    (106, 'IT002', 10, 0, 60, 95, 95, 0, 0, 672, 'GST12', 0, 0, 36, 6, 36, 6),
    (107, 'IT004', 50, 0, 4.5, 8, 8, 0, 0, 252, 'GST12', 0, 0, 13.5, 6, 13.5, 6),
    (108, 'IT005', 1, 0, 600, 750, 750, 0, 0, 630, 'GST5', 0, 0, 15, 2.5, 15, 2.5);

INSERT INTO POCOMMONCHARGES (POC_SLNO, CH_CODE, PON_AMOUNT) VALUES (101, 'CH01', 150), (103, 'CH01', 100),
    (105, 'CH01', 50), (106, 'CH01', 40), (106, 'CH02', 30);
INSERT INTO POITEMCHARGES (POC_SLNO, IT_CODE, CH_CODE, PON_AMOUNT) VALUES (101, 'IT001', 'CH04', 25), (103, 'IT005', 'CH05', 40),
    (105, 'IT005', 'CH05', 20);

-- Temporary GRNs of SU01 in ST01, not yet taken into a GRN.
INSERT INTO TMPGRN (GRC_SLNO, GR_NO, GRD_DATE, SU_CODE, ST_CODE, GRC_MFCODE, GRC_TYPE, GRC_POSLNO, GRC_GSTSUPPLIER, GRC_IGSTBILL, grc_taxonmrp, GRC_USED) VALUES
    (201, 'TG/26/0201', '2026-12-10 00:00:00', 'SU01', 'ST01', '', 'D', NULL, 'Y', 'N', 'N', 'N'),
    -- 202 (IT005 in two batches) and 203: the temporary GRN tests' own.
    (202, 'TG/26/0202', '2026-12-12 00:00:00', 'SU01', 'ST01', '', 'D', NULL, 'Y', 'N', 'N', 'N'),
    (203, 'TG/26/0203', '2026-12-13 00:00:00', 'SU01', 'ST01', '', 'D', NULL, 'Y', 'N', 'N', 'N');

INSERT INTO TMPGRNDETAIL (GRC_SLNO, ITC_SLNO, IT_CODE, ITC_BATCHNO, ITD_EXPDATE, GRC_OFFERITEM, GRNTX_CODE, ITN_MRP, GRNITN_ORIGINALMRP,
        GRN_RATE, GRN_AMOUNT, GRN_TAXPER, GRN_DISPER, GRN_DISAMT, GDN_CGSTAMT, GDN_CGSTPER, GDN_SGSTAMT, GDN_SGSTPER, GDN_IGSTAMT, GDN_IGSTPER,
        grn_actqty, grn_actfree, grn_mrkqty, grn_mrkfree) VALUES
    (201, '001', 'IT001', 'PCM2611', '2028-10-31 00:00:00', 'N', 'GST12', 20, 20, 12.5, 210, 12, 0, 0, 11.25, 6, 11.25, 6, 0, 0, 15, 0, 0, 0),
    (201, '002', 'IT004', '', NULL, 'N', 'GST12', 8, 8, 4.5, 504, 12, 0, 0, 27, 6, 27, 6, 0, 0, 100, 0, 0, 0),
    (202, '001', 'IT005', 'INS2612', '2028-06-30 00:00:00', 'N', 'GST5', 750, 750, 600, 1260, 5, 0, 0, 30, 2.5, 30, 2.5, 0, 0, 2, 0, 0, 0),
    (202, '002', 'IT005', 'INS2701', '2029-01-31 00:00:00', 'N', 'GST5', 750, 750, 600, 1890, 5, 0, 0, 45, 2.5, 45, 2.5, 0, 0, 3, 0, 0, 0),
    (203, '001', 'IT003', '', NULL, 'N', 'GST5', 180, 180, 120, 504, 5, 0, 0, 12, 2.5, 12, 2.5, 0, 0, 4, 0, 0, 0);

-- Stock from earlier receipts (no GRN row behind them). IT001 and IT005 batches are partly issued.
INSERT INTO STOCK (ST_CODE, IT_CODE, ITC_BATCHNO, ITD_EXPDATE, PUC_SLNO, PDN_ID, STN_QTY, STN_BAL, SU_CODE, DOC_NO, BILL_NO, DOC_DATE,
        RATE, MRP, ORGMRP, STKVALUE, PURQTY, FREEQTY, PURTYPE, FREETYPE) VALUES
    ('ST01', 'IT001', 'PCM2605', '2028-04-30 00:00:00', NULL, NULL, 40, 0,  'SU01', '940', 'MD-7702', '2026-05-02 00:00:00', 11.75, 20, 20, 13.16, 40, 0, 'P', 'P'),
    ('ST01', 'IT001', 'PCM2608', '2028-07-31 00:00:00', NULL, NULL, 52, 38, 'SU01', '950', 'MD-8841', '2026-08-14 00:00:00', 12, 20, 20, 12.92, 50, 2, 'P', 'P'),
    ('ST01', 'IT002', 'AMX2609', '2027-09-30 00:00:00', NULL, NULL, 30, 30, 'SU02', '962', 'AP-1120', '2026-09-20 00:00:00', 58, 95, 95, 64.96, 30, 0, 'P', 'P'),
    ('ST01', 'IT003', '',        NULL,                  NULL, NULL, 20, 12, 'SU03', '955', 'LS-331',  '2026-08-30 00:00:00', 118, 180, 180, 123.9, 20, 0, 'N', 'N'),
    ('ST01', 'IT005', 'INS2610', '2027-04-30 00:00:00', NULL, NULL, 10, 6,  'SU01', '970', 'MD-9012', '2026-10-05 00:00:00', 590, 750, 750, 619.5, 10, 0, 'N', 'N'),
    ('ST02', 'IT001', 'PCM2608', '2028-07-31 00:00:00', NULL, NULL, 10, 10, 'SU01', '2010', 'MD-8850', '2026-08-20 00:00:00', 12, 20, 20, 12.92, 10, 0, 'P', 'P');

-- The monthly stock process of ST01 is done for April 2026: its GRNs can no longer be edited or cancelled.
INSERT INTO MONTHLYPROCESS (ST_CODE, MP_MONTH, MP_TYPE) VALUES ('ST01', '2026-04', 'S');
