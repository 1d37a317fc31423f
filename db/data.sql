-- Plain data that a fresh start needs to be tried.

INSERT INTO salutation (SA_CODE, SA_ALIAS, SAC_SEX) VALUES
  ('1', 'Mr.', 'M'), ('2', 'Mrs.', 'F'), ('3', 'Ms.', 'F'), ('4', 'Dr.', ''), ('5', 'Baby', '');

INSERT INTO doctor (DO_CODE, DO_NAME) VALUES
  ('D01', 'Dr. Anil Kumar'), ('D02', 'Dr. Meera Nair'), ('D03', 'Dr. Joseph Thomas');

INSERT INTO mlc_type (ML_CODE, MLC_DESC) VALUES
  ('RTA', 'Road traffic accident'), ('ASL', 'Assault'), ('POI', 'Poisoning'), ('BRN', 'Burns');

INSERT INTO region (RG_CODE, RG_NAME) VALUES
  ('R01', 'Ernakulam'), ('R02', 'Thrissur'), ('R03', 'Kottayam');

INSERT INTO relation (RE_CODE, RE_NAME) VALUES
  ('FA', 'Father'), ('MO', 'Mother'), ('SP', 'Spouse'), ('SO', 'Son');

-- ADMIN may add and edit MLC entries in module OP of hospital H01.
INSERT INTO user_rights (US_CODE, UR_MODULE, UR_FORM, HO_CODE, UR_ADD, UR_EDIT, UR_DELETE) VALUES
  ('ADMIN', 'OP', 'MLCENTRY', 'H01', 'Y', 'Y', 'N');

INSERT INTO patient (PT_NO, SA_CODE, FIRSTNAME, PTC_PTNAME, PTC_SEX, PTD_DOB, PTN_YEARAGE, PTN_MONTHAGE, PTN_DAYAGE, PTD_DATE,
                     PTC_LOADD1, PTC_LOADD2, PTC_LOADD3, PTC_LOADD4, RG_CODE, PTC_LOPIN, PTC_MOBILE, PTC_EMAIL,
                     PTC_RELATION, RE_CODE, PTC_STOP, PTC_MSG) VALUES
  -- with a date of birth
  ('OP1001', '1', 'RAJESH', 'RAJESH MENON', 'M', '1985-04-12', NULL, NULL, NULL, '2024-01-15',
   '12 MG ROAD', 'KALOOR', 'NEAR STADIUM', 'KOCHI', 'R01', '682017', '9847012345', 'rajesh@example.com',
   'GOPAL MENON', 'FA', 'N', NULL),
  -- with only ages
  ('OP1002', '2', 'LATHA', 'LATHA PILLAI', 'F', NULL, 42, 3, 10, '2024-02-20',
   '4 TEMPLE STREET', 'PALACE ROAD', NULL, 'THRISSUR', 'R02', '680001', '9895011111', NULL,
   'SURESH PILLAI', 'SP', 'N', NULL),
  -- in the death register
  ('OP1003', '1', 'VARGHESE', 'VARGHESE JOHN', 'M', '1950-08-01', NULL, NULL, NULL, '2023-11-02',
   'CHURCH ROAD', NULL, NULL, 'KOTTAYAM', 'R03', '686001', '9447022222', NULL,
   'ANNA JOHN', 'SP', 'N', NULL),
  -- blocked
  ('OP1004', '3', 'DIVYA', 'DIVYA S', 'F', '1998-12-30', NULL, NULL, NULL, '2024-03-05',
   '22 BEACH ROAD', NULL, NULL, 'KOCHI', 'R01', '682001', '9846033333', 'divya@example.com',
   'SATHYAN', 'FA', 'Y', 'Outstanding dues');

INSERT INTO death_register (PT_NO, DR_DATE) VALUES ('OP1003', '2024-06-01 10:30:00');
