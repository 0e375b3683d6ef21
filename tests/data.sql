-- The tests' own data, loaded after src/App_Data/schema.sql into the tests' database.
INSERT INTO LABPARAMETER VALUES ('H1', 'LB1', 3, 'Y'), ('H2', 'LB2', 0, 'N');
INSERT INTO MULTIHOSPITAL VALUES ('H1', 'City Hospital'), ('H2', 'River Clinic');
INSERT INTO CANCELREASON VALUES ('R1', 'Sample Clotted'), ('R2', 'Wrong Patient');
INSERT INTO PROCEDUREGROUP VALUES ('BIO', 'BIOCHEMISTRY', 'LR'), ('HEM', 'HAEMATOLOGY', 'LR'), ('MIC', 'MICROBIOLOGY', 'MB');
INSERT INTO USERPROCEDUREGROUP VALUES ('U1', 'BIO'), ('U1', 'HEM'), ('U1', 'MIC');
INSERT INTO USERMENU VALUES ('H1', 'U1', 'LR', 'M1', 'Result Entry');
INSERT INTO DOCTOR VALUES ('D1', 'Abraham Mathew', 'H1'), ('D2', 'Sabina Rao', 'H1'), ('D3', 'Abel Other', 'H2');
INSERT INTO CUSTOMER VALUES ('C1', 'Acme Corp', 'H1');
INSERT INTO INSURANCE VALUES ('I1', 'Star Health', 'P');
INSERT INTO LABTECHNICIAN VALUES ('T1', 'Tom Baker', 'LB1');
INSERT INTO PROCEDURES VALUES ('P1', 'Lipid Profile', 'H1'), ('P2', 'Complete Blood Count', 'H1'), ('P3', 'Widal''s Test', 'H1');
INSERT INTO TESTRESULT (HO_CODE, LB_CODE, PG_CODE, BMC_SLNO, BM_NO, PT_NO, BMC_CNT, BMD_DATE, BMD_COLL, SMC_SLNO,
    PD_CODE, PDC_GROUP, MAINPROCEDURE, BDN_REFUNDAMT, TSC_PDCODESUB, SUBPROCEDURE, PDC_DESC, PDC_REPTYPE, TGN_NO,
    TSC_ENTERED, TSC_TESTOUTSIDE, TESTOUTSIDEREMARKS) VALUES
    ('H1', 'LB1', 'BIO', 'B100', 'BM1', 'PT1', 1, '2026-12-01 09:30:00', '2026-12-01 10:00:00', 'S1',
     'P1', 'BIO', 'Lipid Profile', 0, 'P1A', 'Serum Cholesterol', 'Total Cholesterol', 'N', 2, 'N', 'N', ''),
    ('H1', 'LB1', 'BIO', 'B100', 'BM1', 'PT1', 1, '2026-12-01 09:30:00', NULL, 'S2',
     'P1', 'BIO', 'Lipid Profile', 0, 'P1B', 'Serum Triglycerides Measured By The Enzymatic Method Today', 'Triglycerides', 'F', 1, 'N', 'Y', 'Sent out, patient''s copy kept'),
    ('H1', 'LB1', 'HEM', 'B100', 'BM1', 'PT1', 1, '2026-12-01 09:30:00', NULL, 'S3',
     'P2', 'HEM', 'Complete Blood Count', 25.5, 'P2A', 'Blood Count', 'Haemoglobin', 'Z', 1, 'N', 'N', ''),
    ('H1', 'LB1', 'BIO', 'B200', 'BM2', 'PT2', 1, '2026-12-02 09:30:00', NULL, 'S4',
     'P1', 'BIO', 'Lipid Profile', 0, 'P1A', 'Serum Cholesterol', 'Other Bill Test', 'N', 1, 'N', 'N', '');
