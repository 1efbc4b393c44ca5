-- The tests' own data, beside the sample data: codes start with T.
INSERT INTO HOSPITAL VALUES ('T01', 'Test Hospital', 2, '/Billing/TestBills.aspx');
INSERT INTO PATIENTTYPE VALUES ('TGEN', 'Test General'), ('TCORP', 'Test Corporate');
INSERT INTO COMPANY VALUES ('TC01', 'Test Company');
INSERT INTO PATIENT VALUES ('TP000001', 'Test Plain', 40, 'M', 'TGEN', 'Test Guardian', NULL),
  ('TP000002', 'Test Admitted', 50, 'F', 'TGEN', '', NULL), ('TP000003', 'Test Blocked', 30, 'M', 'TGEN', '', NULL),
  ('TP000004', 'Test Dead', 90, 'M', 'TGEN', '', NULL), ('TP000005', 'Test Insured', 35, 'F', 'TCORP', '', 'TC01');
INSERT INTO PATIENTMESSAGE VALUES ('TP000003', 'Test block message');
INSERT INTO DEATHREGISTER VALUES ('TP000004', '2026-01-01');
INSERT INTO DOCTOR VALUES ('TD01', 'Test Doctor One', 'C'), ('TD02', 'Test Surgeon Two', 'S');
INSERT INTO DOCTORHOSPITAL VALUES ('TD01', 'T01'), ('TD02', 'T01');
INSERT INTO ROOMCATEGORY VALUES ('TRC1', 'Test Ward', 'TW', NULL), ('TRC2', 'Test Suite', 'TS', 'TCORP');
INSERT INTO ROOMDETAIL VALUES ('TRD1', 'Test bed', 'TRC1', 2), ('TRD2', 'Test nursing', 'TRC1', 2), ('TRD3', 'Test suite bed', 'TRC2', 1),
  ('TRD1', 'Test bed', 'TRC2', 1), ('TRD2', 'Test nursing', 'TRC2', 1);
INSERT INTO SCHEME VALUES ('TSC1', 'Test Scheme');
INSERT INTO ROOMRATE VALUES ('TRD1', 'TRC1', '', 'T01', 1000), ('TRD2', 'TRC1', '', 'T01', 200), ('TRD1', 'TRC1', 'TSC1', 'T01', 800),
  ('TRD3', 'TRC2', '', 'T01', 5000), ('TRD1', 'TRC2', '', 'T01', 3000), ('TRD2', 'TRC2', '', 'T01', 500);
INSERT INTO IPADMISSION VALUES ('TIP00', 'TP000002', 'T01', 'TRC2', '2026-01-01', '2026-01-05'), ('TIP01', 'TP000002', 'T01', 'TRC1', '2026-02-01', NULL);
INSERT INTO SURGERY VALUES ('TS01', 'Test Surgery A'), ('TS02', 'Test Surgery B'), ('TS03', 'Test Far Surgery');
INSERT INTO SURGERYRATE VALUES ('TS01', 'TRC1', '', 'T01', 10000), ('TS01', 'TRC1', 'TSC1', 'T01', 8000), ('TS01', 'TRC2', '', 'T01', 15000),
  ('TS02', 'TRC1', '', 'T01', 6000), ('TS03', 'TRC1', '', 'T02', 7000);
INSERT INTO THEATRERATE VALUES ('TS01', 'TRC1', '', 2000), ('TS01', 'TRC1', 'TSC1', 1500);
INSERT INTO ANAESTHESIA VALUES ('TA1', 'Test General'), ('TA2', 'Test Spinal');
INSERT INTO ANAESTHESIARATE VALUES ('TA1', 'TRC1', '', 3000, 0), ('TA2', 'TRC1', '', 0, 10), ('TA1', 'TRC1', 'TSC1', 2500, 0), ('TA1', 'TRC2', '', 4000, 0);
INSERT INTO INVESTIGATION VALUES ('TI1', 'Test Blood Panel'), ('TI2', 'Test Scan');
INSERT INTO INVESTIGATIONRATE VALUES ('TI1', 'TRC1', '', 'T01', 500), ('TI1', 'TRC1', 'TSC1', 'T01', 450), ('TI2', 'TRC1', '', 'T01', 1200),
  ('TI1', 'TRC2', '', 'T01', 700);
INSERT INTO ADMISSIONREASON VALUES ('TR1', 'Test Reason');
INSERT INTO INSURANCE VALUES ('TIN1', 'Test Insurer');
INSERT INTO TPA VALUES ('TTP1', 'Test TPA');
INSERT INTO PATINSURANCE (PT_NO, MH_CODE, IN_CODE, TP_CODE, SC_CODE, POC_NAME, INS_POLICYNO, IND_PTO)
  VALUES ('TP000005', 'T01', 'TIN1', 'TTP1', 'TSC1', 'Test Policy', 'POL-1', '2099-12-31'),
         ('TP000005', 'T01', 'TIN1', NULL, NULL, 'Old Policy', 'POL-0', '2020-01-01');
