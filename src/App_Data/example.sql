-- The README's example: one hospital with its lab, a user, and a few tests of today to work on.
INSERT INTO m_hospital VALUES ('H1', 'General Hospital', 'GH', 'Main Road', 7);
INSERT INTO m_outlet VALUES ('H1', 'L1', 'Central Laboratory');
INSERT INTO m_user VALUES ('U1', 'lab user');
INSERT INTO m_procgroup VALUES ('PG1', 'CLINICAL CHEMISTRY'), ('PG2', 'HAEMATOLOGY');
INSERT INTO m_userprocgroup VALUES ('U1', 'PG1'), ('U1', 'PG2');
INSERT INTO m_procedure VALUES ('P1', 'H1', 'GLUCOSE FASTING', 'PG1'), ('P2', 'H1', 'SERUM CREATININE', 'PG1'), ('P3', 'H1', 'COMPLETE BLOOD COUNT', 'PG2');
INSERT INTO m_workgroup VALUES ('WG1', 'H1', 'L1', 'BIOCHEMISTRY', 'BC', 0), ('WG2', 'H1', 'L1', 'HAEMATOLOGY', 'HM', 0);
INSERT INTO m_patienttype VALUES ('GEN', 'GN', 'General'), ('STF', 'ST', 'Staff');
INSERT INTO m_patient VALUES ('0000000101', 'ANNA SMITH', 'F', 34, 'GEN', ''), ('0000000102', 'RAVI KUMAR', 'M', 61, 'STF', 'VIP');
INSERT INTO ip_admission VALUES ('IP1', '0000000102', 'B12', 'WARD A');
INSERT INTO bill_master VALUES ('B1', 'H1', 'L1', '1001', localtimestamp, 'O', '0000000101', NULL, 1, 'N'),
                               ('B2', 'H1', 'L1', '1002', localtimestamp, 'I', '0000000102', 'IP1', 0, 'Y');
INSERT INTO sample VALUES ('S1', localtimestamp, 'Y'), ('S2', localtimestamp, 'Y'), ('S3', localtimestamp, 'N');
INSERT INTO test_status (mh_code, ou_code, bmc_slno, bmc_cnt, tsc_pdcode, tsc_pdcodesub, wg_code, smc_slno) VALUES
    ('H1', 'L1', 'B1', 1, 'P1', 'P1', 'WG1', 'S1'), ('H1', 'L1', 'B1', 2, 'P2', 'P2', 'WG1', 'S1'),
    ('H1', 'L1', 'B2', 1, 'P1', 'P1', 'WG1', 'S2'), ('H1', 'L1', 'B2', 2, 'P3', 'P3', 'WG2', 'S3');
