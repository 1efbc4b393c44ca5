-- A small sample data set: one hospital and enough masters and patients to try every part of the page.
SET sql_mode = '';
INSERT INTO HOSPITAL VALUES ('H01', 'City General Hospital', 2, '../Billing/PatientBillsHistory.aspx');
INSERT INTO PATIENTTYPE VALUES ('GEN', 'General'), ('CORP', 'Corporate'), ('INS', 'Insured');
INSERT INTO COMPANY VALUES ('C01', 'Acme Industries'), ('C02', 'Globex Corporation');
INSERT INTO PATIENT VALUES
  ('00000101', 'Ravi Kumar', 45, 'M', 'GEN', 'Suresh Kumar', NULL),
  ('00000102', 'Anita Sharma', 32, 'F', 'CORP', 'Vikram Sharma', 'C01'),
  ('00000103', 'Mohan Das', 60, 'M', 'GEN', 'Lata Das', NULL),
  ('00000104', 'Gopal Pillai', 78, 'M', 'GEN', 'Rema Pillai', NULL),
  ('00000105', 'Priya Nair', 27, 'F', 'GEN', 'Ramesh Nair', NULL);
INSERT INTO PATIENTMESSAGE VALUES ('00000103', 'Patient has outstanding dues; contact billing.');
INSERT INTO DEATHREGISTER VALUES ('00000104', '2026-11-30');
INSERT INTO DOCTOR VALUES ('D001', 'Dr. Meera Iyer', 'C'), ('D002', 'Dr. Arjun Rao', 'S'), ('D003', 'Dr. Kavya Menon', 'S');
INSERT INTO DOCTORHOSPITAL VALUES ('D001', 'H01'), ('D002', 'H01'), ('D003', 'H01');
INSERT INTO ROOMCATEGORY VALUES ('GEN', 'General Ward', 'GW', NULL), ('SEMI', 'Semi Private', 'SP', NULL),
  ('PVT', 'Private Room', 'PR', NULL), ('DLX', 'Deluxe Suite', 'DX', 'CORP');
INSERT INTO ROOMDETAIL VALUES ('BED', 'Bed charges', 'GEN', 3), ('NUR', 'Nursing charges', 'GEN', 3),
  ('BED', 'Bed charges', 'SEMI', 3), ('NUR', 'Nursing charges', 'SEMI', 3),
  ('BED', 'Bed charges', 'PVT', 3), ('NUR', 'Nursing charges', 'PVT', 3), ('DXBED', 'Deluxe suite', 'DLX', 3);
INSERT INTO SCHEME VALUES ('SC01', 'Star Health Gold'), ('SC02', 'Government Employee Scheme');
INSERT INTO ROOMRATE VALUES ('BED', 'GEN', '', 'H01', 1000), ('NUR', 'GEN', '', 'H01', 300), ('BED', 'SEMI', '', 'H01', 2500),
  ('NUR', 'SEMI', '', 'H01', 500), ('BED', 'PVT', '', 'H01', 4000), ('NUR', 'PVT', '', 'H01', 800), ('DXBED', 'DLX', '', 'H01', 6000),
  ('BED', 'SEMI', 'SC01', 'H01', 2000);
INSERT INTO IPADMISSION VALUES ('IP2026001', '00000101', 'H01', 'SEMI', '2026-12-10', NULL);
INSERT INTO SURGERY VALUES ('S001', 'Appendectomy'), ('S002', 'Cholecystectomy'), ('S003', 'Hernia Repair');
INSERT INTO SURGERYRATE VALUES ('S001', 'GEN', '', 'H01', 20000), ('S001', 'SEMI', '', 'H01', 25000), ('S001', 'PVT', '', 'H01', 30000),
  ('S002', 'GEN', '', 'H01', 35000), ('S002', 'SEMI', '', 'H01', 40000), ('S002', 'PVT', '', 'H01', 45000),
  ('S003', 'SEMI', '', 'H01', 18000), ('S001', 'SEMI', 'SC01', 'H01', 22000);
INSERT INTO THEATRERATE VALUES ('S001', 'GEN', '', 3000), ('S001', 'SEMI', '', 3500), ('S001', 'PVT', '', 4000),
  ('S002', 'SEMI', '', 5000), ('S003', 'SEMI', '', 2500), ('S001', 'SEMI', 'SC01', 3200);
INSERT INTO ANAESTHESIA VALUES ('A01', 'General Anaesthesia'), ('A02', 'Spinal Anaesthesia'), ('A03', 'Local Anaesthesia');
INSERT INTO ANAESTHESIARATE VALUES ('A01', 'GEN', '', 4000, 0), ('A01', 'SEMI', '', 5000, 0), ('A01', 'PVT', '', 6000, 0),
  ('A02', 'SEMI', '', 0, 10), ('A03', 'SEMI', '', 1000, 0), ('A01', 'SEMI', 'SC01', 4500, 0);
INSERT INTO INVESTIGATION VALUES ('I01', 'Complete Blood Count'), ('I02', 'Chest X-Ray'), ('I03', 'ECG');
INSERT INTO INVESTIGATIONRATE VALUES ('I01', 'GEN', '', 'H01', 300), ('I01', 'SEMI', '', 'H01', 400), ('I01', 'PVT', '', 'H01', 500),
  ('I02', 'SEMI', '', 'H01', 800), ('I03', 'SEMI', '', 'H01', 350), ('I01', 'SEMI', 'SC01', 'H01', 350);
INSERT INTO ADMISSIONREASON VALUES ('R01', 'Planned Surgery'), ('R02', 'Emergency'), ('R03', 'Medical Management');
INSERT INTO INSURANCE VALUES ('IN01', 'National Health Insurance'), ('IN02', 'Secure Life Insurance');
INSERT INTO TPA VALUES ('TP01', 'MediAssist TPA');
INSERT INTO DIAGNOSIS VALUES ('K35', 'Acute appendicitis'), ('K80', 'Cholelithiasis');
INSERT INTO PATINSURANCE (PT_NO, MH_CODE, IN_CODE, TP_CODE, SC_CODE, POC_NAME, INS_POLICYNO, IND_PTO)
  VALUES ('00000102', 'H01', 'IN01', 'TP01', 'SC01', 'Family Floater', 'NHI-556677', '2027-12-31');
